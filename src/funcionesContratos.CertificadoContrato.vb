' Builds a PDF contract sheet for one case file and opens it. F_Certificado_x_codcontrato reads
' the contract and its statistics row, fills the AcroFields of a PDF template through a
' PdfStamper, then writes tables of members, owners, final-work dates, partial CFOs, incoming and
' outgoing registry entries, and movements directly onto the page content. The vertical cursor X
' and the page index Y are shared by every table, so each section continues where the previous one
' ended. AsegurarPagina is called whenever X falls below 40; it adds a page to the output when
' needed and opens a text block on it. The stamper is closed before the output file, or a one-page
' copy of it, is opened.
Imports System.Data.SqlClient
Imports System.IO


Partial Module funcionesContratos


' Documento que contiene toda la información del contrato
    Public Sub F_Certificado_x_codcontrato(CodExpediente As String, Optional ByVal rutafichero As String = "")
    ' Origen de datos
    Dim tbl_Datos As New DataTable
    Dim tbl_Colegiados As DataTable
    Dim cmd_DatosColegiados As SqlCommand
    Dim Cmd_Comun As New SqlCommand

    tbl_Colegiados = New DataTable

    ' definición de variables
    Dim Report As String = variables.G_PathReportsNET & "FichaContratos_v1.pdf"
    Dim FicheroSalida As String
    Dim NCONTRATO As Long
    Dim Sql As String
    Dim Obs As String
    Dim Obs2 As String
    Dim AdjuntoTXT As String
    Dim contentBytes() As iTextSharp.text.pdf.PdfContentByte
    Dim fontRegular As iTextSharp.text.pdf.BaseFont
    Dim fontBold As iTextSharp.text.pdf.BaseFont
    Dim stamp As iTextSharp.text.pdf.PdfStamper
    Dim Formulario As iTextSharp.text.pdf.AcroFields
    Dim reader As iTextSharp.text.pdf.PdfReader
    Dim X As Integer    ' posicion en la "y"
    Dim Y As Integer    ' numero de página (0 = primera página)
    Dim Txt As String
    Dim Txt_VisadoProyecto As String
    Dim texto2 As String
    Dim cif As String
    Dim segunda As Boolean
    Dim ImpresoraPDF As String
    Dim total As Double

    ' control de errores
    Dim Control_error As Boolean
    Dim FicheroPDF As String
    ' An empty rutafichero means the sheet goes to a new temporary .pdf file; otherwise the
    ' caller's path is used and is overwritten by FileMode.Create.
    If rutafichero <> "" Then
       FicheroPDF = rutafichero
    Else
       FicheroPDF = NuevoFicheroTemporal("pdf")
    End If
    Control_error = False
    segunda = False
    ' FicheroSalida and FicheroPDF hold the same path: the stamper writes to the first, and the
    ' one-page copy at the end is read from the second.
    FicheroSalida = FicheroPDF
    NCONTRATO = 0

    ' The reader and output stream are declared outside the Try so that the Catch can still close
    ' them.
    Dim pdfR As iTextSharp.text.pdf.PdfReader = Nothing
    Dim fsSalida As FileStream = Nothing
    ' Busco los datos del contrato
    Try
        tbl_Datos.TableName = "tablalectura"
        ' The comma join pairs each contract with its statistics row through NContrato =
        ' ENContrato, so a contract with no statistics row is not found at all.
        Sql = "SELECT * FROM contratos, estadistica WHERE codexpediente=@CodExpediente AND NContrato=ENContrato"
        Cmd_Comun = New SqlCommand(Sql, cn)
        ' A Nothing argument is sent as an empty string, so the query runs and simply matches no
        ' row.
        Cmd_Comun.Parameters.AddWithValue("@CodExpediente", If(CodExpediente, ""))
        tbl_Datos.Load(Cmd_Comun.ExecuteReader)

        ' With no matching row the method stops here, before the template is opened or the output
        ' stream is created.
        If tbl_Datos.Rows.Count = 0 Then
            MsgBox("El número de contrato introducido no existe")
            Exit Sub
        End If

            ' Order matters: the reader parses the template, the FileStream creates the output
            ' file, and the stamper copies the template into that stream while it is edited.
            pdfR = New iTextSharp.text.pdf.PdfReader(Report)          'definimos la fuente PDF a Escribir
            fsSalida = New FileStream(FicheroSalida, FileMode.Create)
            Dim pdfW As New iTextSharp.text.pdf.PdfStamper(pdfR, fsSalida)
            Formulario = pdfW.AcroFields
            ' Both fonts use Helvetica with the CP1252 encoding and are not embedded, which is
            ' enough for Spanish accented characters in the drawn text.
            fontRegular = iTextSharp.text.pdf.BaseFont.CreateFont(iTextSharp.text.pdf.BaseFont.HELVETICA, iTextSharp.text.pdf.BaseFont.CP1252, iTextSharp.text.pdf.BaseFont.NOT_EMBEDDED)
            fontBold = iTextSharp.text.pdf.BaseFont.CreateFont(iTextSharp.text.pdf.BaseFont.HELVETICA_BOLD, iTextSharp.text.pdf.BaseFont.CP1252, iTextSharp.text.pdf.BaseFont.NOT_EMBEDDED)
            ' guardo los datos del contrato
            Dim cb_fondo As iTextSharp.text.pdf.PdfContentByte = Nothing 'inicializamos el objeto
            ' If the join returns several rows, each row overwrites the same form fields and
            ' NCONTRATO ends up holding the number from the last row.
            For Each Cto_RowPrincipal As DataRow In tbl_Datos.Rows
                ' NCONTRATO is the key that every later query in this method filters on.
                NCONTRATO = Cto_RowPrincipal("ncontrato")
                Txt = ""
                If Not IsDBNull(Cto_RowPrincipal("CodExpediente")) Then Formulario.SetField("CodExpediente", Cto_RowPrincipal("CodExpediente"))
                If Not IsDBNull(Cto_RowPrincipal("ccodigoobra")) Then Formulario.SetField("CodObra", Cto_RowPrincipal("ccodigoobra"))
                If Not IsDBNull(Cto_RowPrincipal("CodVisado")) Then Formulario.SetField("CodRedap", Cto_RowPrincipal("CodVisado"))

                Txt = ""
                ' Later matches overwrite earlier ones, so the last true flag wins, and because
                ' cchkredap is checked again at the end, REGISTRO takes precedence over every
                ' visado label.
                If Not IsDBNull(Cto_RowPrincipal("cctp")) Then If Cto_RowPrincipal("cctp") = True Then Txt = "VISADO"
                If Not IsDBNull(Cto_RowPrincipal("cchkredap")) Then If Cto_RowPrincipal("cchkredap") = True Then Txt = "REGISTRO"
                If Not IsDBNull(Cto_RowPrincipal("cvctp")) Then If Cto_RowPrincipal("cvctp") = True Then Txt = "VISADO VOLUNTARIO"
                If Not IsDBNull(Cto_RowPrincipal("cchkvo")) Then If Cto_RowPrincipal("cchkvo") = True Then Txt = "VISADO OBLIGATORIO"
                If Not IsDBNull(Cto_RowPrincipal("cchkredap")) Then If Cto_RowPrincipal("cchkredap") = True Then Txt = "REGISTRO"
                ' cit only has an effect for two college prefixes: TE replaces the label with
                ' REDOC, while CR appends to it (cctp and cit both true under CR gives "VISADO +
                ' CIT"). Any other prefix leaves the label unchanged.
                If Not IsDBNull(Cto_RowPrincipal("cit")) Then
                    Select Case G_ProvinciaColegio_Prefijo
                        Case "TE"
                            If Cto_RowPrincipal("cit") = True Then Txt = "REDOC"
                        Case "CR"
                            If Cto_RowPrincipal("cit") = True Then Txt = Txt & " + CIT"
                        Case Else
                    End Select
                End If

                ' The kind of work goes on a second line of the same field, below the label.
                If Not IsDBNull(Cto_RowPrincipal("ClaseTrabajo")) Then Txt = Txt & vbCrLf & Cto_RowPrincipal("ClaseTrabajo")
                Formulario.SetField("Descripcion", Txt)

                ' Tipo Intervención
                If IsNumeric(Cto_RowPrincipal("TipoIntervencionProfesional")) Then
                    ' The code is concatenated straight into the lookup, so the IsNumeric test
                    ' above keeps non-numeric values from reaching the SQL text.
                    Sql = "SELECT Descripcion FROM vTiposIntervenciones WHERE idTiposIntervenciones=" & Cto_RowPrincipal("TipoIntervencionProfesional")
                    Obs = Cto_RowPrincipal("TipoIntervencionProfesional")
                    Obs2 = LanzarSQL_String(Sql, "cn")
                    ' LanzarSQL_String's result is compared against the text "NULL" to detect a
                    ' missing description. When a description exists, the field shows the code, a
                    ' dash and the upper-cased description, for example code 2 with description
                    ' "Reforma" gives "2 - REFORMA".
                    If Obs2 <> "NULL" Then Formulario.SetField("Tipo Intervencion", Obs & " - " & UCase(Obs2))
                End If

                ' Tipo de Obra
                If IsNumeric(Cto_RowPrincipal("TipoObra")) Then
                    Sql = "SELECT Descripcion FROM vTiposObras WHERE idTiposObras=" & Cto_RowPrincipal("TipoObra")
                    Obs = Cto_RowPrincipal("TipoObra")
                    Obs2 = LanzarSQL_String(Sql, "cn")
                    If Obs2 <> "NULL" Then Formulario.SetField("Tipo Obra", Obs & " - " & UCase(Obs2))
                End If

                ' Destino Principal de la Obra
                If IsNumeric(Cto_RowPrincipal("DestinoPrincipal")) Then
                    Sql = "SELECT Descripcion FROM vTiposDestino WHERE idTiposDestinos=" & Cto_RowPrincipal("DestinoPrincipal")
                    Obs = Cto_RowPrincipal("DestinoPrincipal")
                    Obs2 = LanzarSQL_String(Sql, "cn")
                    If Obs2 <> "NULL" Then Formulario.SetField("Destino Principal", Obs & " - " & UCase(Obs2))
                End If

                ' Emplazamiento de la Obra
                Txt = ""
                ' The location is built piece by piece, and each optional part is appended only
                ' when its column is not null. With every column present, the result has the form
                ' "E - M (C) Ayto. de A (P)", where E is the location, M the municipality, C the
                ' postal code, A the town council and P the province.
                If Not IsDBNull(Cto_RowPrincipal("Emplazamiento")) Then Txt = Cto_RowPrincipal("Emplazamiento") & " - "
                If Not IsDBNull(Cto_RowPrincipal("MUNICIPIO")) Then Txt = Txt & Cto_RowPrincipal("MUNICIPIO")
                If Not IsDBNull(Cto_RowPrincipal("CODPOS")) Then Txt = Trim(Txt) & " (" & Cto_RowPrincipal("CODPOS") & ")"
                If Not IsDBNull(Cto_RowPrincipal("Ayuntamiento")) Then Txt = Trim(Txt) & " Ayto. de " & Trim(Cto_RowPrincipal("Ayuntamiento"))
                If Not IsDBNull(Cto_RowPrincipal("PROVINCIA")) Then Txt = Trim(Txt) & " (" & Trim(Cto_RowPrincipal("PROVINCIA")) & ")"

                ' The field is left at its template value when none of the five location columns
                ' has data.
                If Txt <> "" Then Formulario.SetField("Emplazamiento", Txt)

                ' Delegacion
                Formulario.SetField("Delegacion", UCase(G_ProvinciaColegio))

                'Fechas
                Formulario.SetField("Fecha Entrada", Cto_RowPrincipal("FechaContrato"))

                ' Gestion de Cobro
                If Cto_RowPrincipal("C_GestionCobro") = 0 Then Formulario.SetField("Gestion Cobro", "NO") Else Formulario.SetField("Gestion Cobro", "SI")
                

                ' codigo Clases
                If Not IsDBNull(Cto_RowPrincipal("TipoIntervencionProfesional")) Then Formulario.SetField("TI", Cto_RowPrincipal("TipoIntervencionProfesional"))
                ' The raw class codes are also written to short fields, and the numeric lookups
                ' above render them as "code - DESCRIPTION".
                If Not IsDBNull(Cto_RowPrincipal("TipoObra")) Then Formulario.SetField("TO", Cto_RowPrincipal("TipoObra"))
                If Not IsDBNull(Cto_RowPrincipal("DestinoPrincipal")) Then Formulario.SetField("DP", Cto_RowPrincipal("DestinoPrincipal"))
                If Not IsDBNull(Cto_RowPrincipal("ClasePromotor")) Then Formulario.SetField("CP", Cto_RowPrincipal("ClasePromotor"))

                ' Tabla Estadistica
                If Not IsDBNull(Cto_RowPrincipal("NEdificios")) Then Formulario.SetField("NEdificios", Cto_RowPrincipal("NEdificios"))
                If Not IsDBNull(Cto_RowPrincipal("NViviendas")) Then Formulario.SetField("NViviendas", Cto_RowPrincipal("NViviendas"))

                ' The budget format has no digit before the decimal point, so a value below 1
                ' prints without a leading zero, unlike the TOTAL format further down.
                Formulario.SetField("PEM", Format(Cto_RowPrincipal("Presupuesto"), "#,##.00 €"))
                Formulario.SetField("Volumen", Cto_RowPrincipal("Volumen"))

                Formulario.SetField("SupViviendas", Cto_RowPrincipal("SuperDestVivienda"))
                Formulario.SetField("SupGaraje", Cto_RowPrincipal("SuperDestGaraje"))
                Formulario.SetField("SupOtrosUsos", Cto_RowPrincipal("SuperDestOtrosUsos"))
                Formulario.SetField("SupTotal", Cto_RowPrincipal("SuperTotal"))

                ' These building-size values are written without a DBNull check, unlike the
                ' optional columns around them.
                Formulario.SetField("ESR1", Cto_RowPrincipal("EdifSobreNPlantas"))
                Formulario.SetField("ESR2", Cto_RowPrincipal("EdifSobreSuperficie"))
                Formulario.SetField("EBR1", Cto_RowPrincipal("EdifBajoNPlantas"))
                Formulario.SetField("EBR2", Cto_RowPrincipal("EdifBajoSuperficie"))
                Formulario.SetField("AESR", Cto_RowPrincipal("EdifSobreAltura"))

                ' Flags are compared with the string "1"; only a match ticks the box, and any
                ' other value leaves the template's default.
                If Not IsDBNull(Cto_RowPrincipal("EstudioGeotecnico")) Then If Cto_RowPrincipal("EstudioGeotecnico") = "1" Then Formulario.SetField("ChkEstudioGeotecnico", "Sí")
                If Not IsDBNull(Cto_RowPrincipal("ControlCalidad")) Then If Cto_RowPrincipal("ControlCalidad") = "1" Then Formulario.SetField("ChkControlCalidad", "Sí")
                
                ' Only the three listed uses tick a box; any other text leaves all three
                ' unchecked.
                If Not IsDBNull(Cto_RowPrincipal("UsoEdificio")) Then
                    Select Case Cto_RowPrincipal("UsoEdificio")
                        Case "Venta"
                            Formulario.SetField("ChkVenta", "Sí")
                        Case "Alquiler"
                            Formulario.SetField("ChkAlquiler", "Sí")
                        Case "Autouso"
                            Formulario.SetField("ChkOtroUso", "Sí")
                    End Select
                End If
                
                If Not IsDBNull(Cto_RowPrincipal("Ejecucion")) Then
                    ' Blank text is skipped before the Select Case because the Case branches
                    ' compare with numbers, and a string such as "2" matches Case 2 through VB's
                    ' loose conversion.
                    If Trim(Cto_RowPrincipal("Ejecucion")) <> "" Then
                        Select Case Cto_RowPrincipal("Ejecucion")
                            Case 1
                                Formulario.SetField("ChkFase", "Sí")
                            Case 2
                                Formulario.SetField("ChkVarias", "Sí")
                            Case 3
                                Formulario.SetField("ChkParcialmente", "Sí")
                            Case Else
                                'no hago nada
                        End Select
                    End If

                End If

                ' The control level is matched as exact text, so a difference in letter case
                ' leaves every level box unticked.
                If Not IsDBNull(Cto_RowPrincipal("NivelControl")) Then
                    Select Case Cto_RowPrincipal("NivelControl")
                        Case "Reducido"
                            Formulario.SetField("ChkReducido", "Sí")
                        Case "Normal"
                            Formulario.SetField("ChkNormal", "Sí")
                        Case "Alto"
                            Formulario.SetField("ChkAlto", "Sí")
                        Case Else
                            'no hago nada
                    End Select
                End If

                ' The one-side and more-than-one-side boxes are only considered when the building
                ' is between party walls. Within that, a null EdifEntreMasUnLado ticks neither
                ' box, "1" ticks ChkMasUnLado, and any other value ticks ChkUnLado.
                If Not IsDBNull(Cto_RowPrincipal("EdifEntreMedianeras")) Then
                    If Cto_RowPrincipal("EdifEntreMedianeras") = "1" Then
                        Formulario.SetField("ChkMedianera", "Sí")
                        If Not IsDBNull(Cto_RowPrincipal("EdifEntreMasUnLado")) Then
                            If Cto_RowPrincipal("EdifEntreMasUnLado") = "1" Then
                                Formulario.SetField("ChkMasUnLado", "Sí")
                            Else
                                Formulario.SetField("ChkUnLado", "Sí")
                            End If
                        End If
                    End If
                End If

                If Not IsDBNull(Cto_RowPrincipal("E_EdificiosColindantes")) Then
                    If Cto_RowPrincipal("E_EdificiosColindantes") = "1" Then Formulario.SetField("ChkColindante", "Sí")
                End If

                If Not IsDBNull(Cto_RowPrincipal("ECodigoBarras")) Then Formulario.SetField("Estadistica Materiales", Cto_RowPrincipal("ECodigoBarras"))
                If Not IsDBNull(Cto_RowPrincipal("REF_Catastral")) Then Formulario.SetField("Ref Catastral", Cto_RowPrincipal("REF_Catastral"))
                If Not IsDBNull(Cto_RowPrincipal("AseguraPromotor")) Then Formulario.SetField("RCPromotor", Cto_RowPrincipal("AseguraPromotor"))
                If Not IsDBNull(Cto_RowPrincipal("ETipoConstruccion")) Then Formulario.SetField("Tipo", Cto_RowPrincipal("ETipoConstruccion"))
                If Not IsDBNull(Cto_RowPrincipal("EDuracionObra")) Then Formulario.SetField("Duracion", Cto_RowPrincipal("EDuracionObra"))
                If Not IsDBNull(Cto_RowPrincipal("EObservaciones")) Then Formulario.SetField("DetallesEstadistica", Cto_RowPrincipal("EObservaciones"))

                ' The standard code is a string key, so it is quoted inside the SQL text. The
                ' "NULL" test below works the same way as in the numeric lookups.
                If Not IsDBNull(Cto_RowPrincipal("Norma")) Then
                    Sql = "SELECT descripcion FROM Normas WHERE norma='" & Cto_RowPrincipal("Norma") & "'"
                    Obs = Cto_RowPrincipal("Norma")
                    Obs2 = LanzarSQL_String(Sql, "cn")
                    If Obs2 <> "NULL" Then Formulario.SetField("Norma", Obs & " - " & UCase(Obs2))
                End If
                If Not IsDBNull(Cto_RowPrincipal("HonorariosPropiedad")) Then Formulario.SetField("Honorarios", Cto_RowPrincipal("HonorariosPropiedad"))

                'DESGLOSE ECONOMICO
                total = 0
                ' Each fee component that is not null is written to its own field and added to
                ' total; null components leave their field blank and add nothing.
                If Not IsDBNull(Cto_RowPrincipal("CIP")) Then
                    Formulario.SetField("Tarifa", Cto_RowPrincipal("CIP"))
                    total = total + Cto_RowPrincipal("CIP")
                End If
                If Not IsDBNull(Cto_RowPrincipal("TramitacionExpediente")) Then
                    Formulario.SetField("Redap", Cto_RowPrincipal("TramitacionExpediente"))
                    total = total + Cto_RowPrincipal("TramitacionExpediente")
                End If
                If Not IsDBNull(Cto_RowPrincipal("cSupleGestionCobro")) Then
                    Formulario.SetField("GestionCobro", Cto_RowPrincipal("cSupleGestionCobro"))
                    total = total + Cto_RowPrincipal("cSupleGestionCobro")
                End If
                If Not IsDBNull(Cto_RowPrincipal("cSupleDigital")) Then
                    Formulario.SetField("SupNoDigital", Cto_RowPrincipal("cSupleDigital"))
                    total = total + Cto_RowPrincipal("cSupleDigital")
                End If

                ' For example, CIP 120, TramitacionExpediente 30, a null management surcharge and
                ' cSupleDigital 5 give total 155, shown as 155 with two decimals and the euro
                ' sign, using the current culture's separators.
                Formulario.SetField("TOTAL", Format(total, "#,##0.00 €"))

                ' This text is kept for the TE-only section printed after the CFO table. When
                ' neither date nor number is present, the variable stays unset and compares equal
                ' to "" there, so that section is skipped.
                If IsDate(Cto_RowPrincipal("FECHA1")) Then Txt_VisadoProyecto = "Fecha Visado Proyecto: " & Cto_RowPrincipal("FECHA1")
                If Not IsDBNull(Cto_RowPrincipal("Texto1")) Then Txt_VisadoProyecto = Txt_VisadoProyecto & "  -   Nº Visado Proyecto: " & Cto_RowPrincipal("Texto1")
            Next Cto_RowPrincipal

            ' Páginas del PDF en formato BYTE para action escribirle información
            ReDim contentBytes(2)
            ' 290 is where the first drawn table starts on page one, below the form fields; each
            ' printed line moves X down by 10 points.
            X = 290

            ' cargo los bytes del PDF de salida para poder escribirle información despues
            Try
                ' GetOverContent takes 1-based page numbers, while contentBytes is indexed from 0,
                ' so slot 0 is page 1 and slot 1 is page 2 of the template.
                contentBytes(0) = pdfW.GetOverContent(1)
                contentBytes(1) = pdfW.GetOverContent(2)

                contentBytes(0).BeginText()
                contentBytes(1).BeginText()
            Catch ex As Exception
                ' If the second page cannot be prepared, the error is recorded and drawing goes
                ' on. Because Control_error is set, the full output file is opened at the end
                ' instead of the one-page copy.
                Control_error = True
                MessageBox.Show("El documento necesita una segunda hoja por la cantidad de datos, póngase en contacto con el administrador")
                AlmacenarERROR("Incidencia-268-2", ex.Message, "Certificado de contrato", False)
            End Try

            ' ************************************************
            ' primera página
            ' ************************************************
            Y = 0
            ' Guardo en el PDF los datos de los Colegiados
            Sql = "SELECT CColegiadoOficial, Nombre,musaatplus,importecobertura, CONTRATOSCOLEGIADOS.* FROM CONTRATOSCOLEGIADOS, COLEGIADOS WHERE CNContrato='" & NCONTRATO & "' AND CCColegiado=CColegiado"
            ' tbl_Datos is replaced by a fresh table for each section so that the columns of the
            ' previous query do not mix with the new result.
            tbl_Datos = Nothing
            tbl_Datos = New DataTable
            tbl_Datos.TableName = "TablaLectura"
            Cmd_Comun = New SqlCommand(Sql, cn)
            tbl_Datos.Load(Cmd_Comun.ExecuteReader)


            ' Members are listed only when the contract has any; the heading, the column titles
            ' and the underline are drawn only in that case.
            If tbl_Datos.Rows.Count <> 0 Then
                ' Each header row is 10 points below the last: the title is at 290, the column
                ' titles at 280, and the rule just under them at 278.
                contentBytes(Y).SetFontAndSize(fontBold, 9)
                contentBytes(Y).SetTextMatrix(62, X) : contentBytes(Y).ShowText("COLEGIADOS")
                X = X - 10
                contentBytes(Y).SetTextMatrix(62, X) : contentBytes(Y).ShowText("COD.")
                contentBytes(Y).SetTextMatrix(105, X) : contentBytes(Y).ShowText("NOMBRE")
                contentBytes(Y).SetTextMatrix(320, X) : contentBytes(Y).ShowText("MUTUA")
                contentBytes(Y).SetTextMatrix(420, X) : contentBytes(Y).ShowText("COBERT.")
                contentBytes(Y).SetTextMatrix(470, X) : contentBytes(Y).ShowText("RENUNCIA")
                contentBytes(Y).SetTextMatrix(530, X) : contentBytes(Y).ShowText("PART.")
                ' Line-drawing operators may not appear inside a PDF text block, so the text block
                ' on this page is closed before the rule is drawn and reopened afterwards.
                contentBytes(Y).EndText()

                ' cb_fondo is fetched for the same 1-based page as contentBytes(Y), so the rule is
                ' drawn on the page that holds the current text.
                cb_fondo = pdfW.GetOverContent(Y + 1)
                'Pinto la línea
                cb_fondo.SetLineWidth(0.5)
                cb_fondo.SetGrayStroke(0.0)
                cb_fondo.MoveTo(60, X - 2)
                cb_fondo.LineTo(560, X - 2)
                cb_fondo.Stroke()

                ' The text block is reopened so that the ShowText calls in the rows below have a
                ' text block to write into.
                contentBytes(Y).BeginText()
                X = X - 10
                For Each Cto_RowColegiados As DataRow In tbl_Datos.Rows
                    ' Rows start at X = 270 and move down 10 points each, so rows 1 to 24 fit
                    ' between 270 and 40. Row 25 would land at 30, so it moves to the next page at
                    ' X = 800 instead, and segunda records that a page break happened.
                    If X < 40 Then
                        X = 800 : Y = Y + 1
                        AsegurarPagina(pdfW, contentBytes, Y)
                        segunda = True
                    End If
                    contentBytes(Y).SetFontAndSize(fontRegular, 7)
                    ' The member code uses a 7-point font and the rest of the row uses 8 points.
                    ' The font is set again on every row because a new page starts without a font
                    ' set.
                    contentBytes(Y).SetTextMatrix(62, X) : contentBytes(Y).ShowText(Cto_RowColegiados("CColegiadoOficial"))

                    contentBytes(Y).SetFontAndSize(fontRegular, 8)
                    contentBytes(Y).SetTextMatrix(105, X) : contentBytes(Y).ShowText(Cto_RowColegiados("Nombre"))

                    ' Only the values "Básica" and "Plus" get a fixed prefix; any other non-null
                    ' value is printed as stored.
                    If Not IsDBNull(Cto_RowColegiados("musaatPlus")) Then
                        contentBytes(Y).SetTextMatrix(320, X)
                        If Cto_RowColegiados("musaatPlus") = "Básica" Or Cto_RowColegiados("musaatPlus") = "Plus" Then
                            contentBytes(Y).ShowText("MUSAAT-" & Cto_RowColegiados("musaatPlus"))
                        Else
                            contentBytes(Y).ShowText(Cto_RowColegiados("musaatPlus"))
                        End If
                    End If

                    ' Alignment 2 is right alignment in PdfContentByte, so the coverage, waiver
                    ' date and share columns end at x = 455, 515 and 555. Coverage is grouped
                    ' without decimals, for example 150000 shows as 150000 with a thousands
                    ' separator.
                    If IsNumeric(Cto_RowColegiados("importecobertura")) Then contentBytes(Y).showTextAligned(2, Format(Cto_RowColegiados("importecobertura"), "##,##0"), 455, X, 0)
                    If IsDate(Cto_RowColegiados("CCFECHARENUNCIA0")) Then contentBytes(Y).showTextAligned(2, Cto_RowColegiados("CCFECHARENUNCIA0"), 515, X, 0)
                    If IsNumeric(Cto_RowColegiados("Porcentage")) Then contentBytes(Y).showTextAligned(2, Cto_RowColegiados("Porcentage") & "%", 555, X, 0)

                    X = X - 10
                Next Cto_RowColegiados
            Else
                ' With no members, the owners section starts from the same height the members
                ' table would have used.
                X = 290
            End If

            ' Guardo en el PDF los datos de los Propietarios
            Sql = "SELECT cif, Nombre, Direccion, municipio, cp, Provincia FROM contratadopor, PROPIETARIOS WHERE CPorContrato='" & NCONTRATO & "' AND CPorPropietario=CodPropietario"
            ' Owners are joined through contratadopor using the contract number from the first
            ' query.
            tbl_Datos = Nothing
            tbl_Datos = New DataTable
            tbl_Datos.TableName = "TablaLectura"
            Cmd_Comun = New SqlCommand(Sql, cn)
            tbl_Datos.Load(Cmd_Comun.ExecuteReader)


            ' The 10-point gap before the section is taken first, and then the page-break check is
            ' applied to the position after that gap.
            If tbl_Datos.Rows.Count <> 0 Then
                X = X - 10
                If X < 40 Then
                    X = 800 : Y = Y + 1
                    AsegurarPagina(pdfW, contentBytes, Y)
                    segunda = True
                End If

                contentBytes(Y).SetFontAndSize(fontBold, 9)
                contentBytes(Y).SetTextMatrix(62, X) : contentBytes(Y).ShowText("PROPIETARIOS")
                X = X - 10
                contentBytes(Y).SetTextMatrix(62, X) : contentBytes(Y).ShowText("CIF")
                contentBytes(Y).SetTextMatrix(120, X) : contentBytes(Y).ShowText("NOMBRE")
                contentBytes(Y).SetTextMatrix(300, X) : contentBytes(Y).ShowText("DIRECCIÓN")
                ' The text block is closed for the same reason as in the members table: the
                ' underline is a path and must be drawn outside the text block.
                contentBytes(Y).EndText()

                cb_fondo = pdfW.GetOverContent(Y + 1)
                'Pinto la línea
                cb_fondo.SetLineWidth(0.5)
                cb_fondo.SetGrayStroke(0.0)
                cb_fondo.MoveTo(60, X - 2)
                cb_fondo.LineTo(560, X - 2)
                cb_fondo.Stroke()

                contentBytes(Y).BeginText()
                texto2 = ""
                X = X - 10
                For Each Cto_RowPropietarios As DataRow In tbl_Datos.Rows
                    If X < 40 Then
                        X = 800 : Y = Y + 1
                        AsegurarPagina(pdfW, contentBytes, Y)
                        segunda = True
                    End If

                    contentBytes(Y).SetFontAndSize(fontRegular, 8)
                    contentBytes(Y).SetTextMatrix(62, X) : contentBytes(Y).ShowText(Cto_RowPropietarios("cif"))
                    ' The name is cut to 34 characters and the address to 63, so that the text
                    ' stays within its column (names between x = 120 and 300, addresses from 300).
                    contentBytes(Y).SetTextMatrix(120, X) : contentBytes(Y).ShowText(Microsoft.VisualBasic.Left(Cto_RowPropietarios("Nombre"), 34))

                    ' The address line has the form "street, postal code - municipality
                    ' (province)" and is rebuilt for every owner.
                    texto2 = Cto_RowPropietarios("Direccion") & ", " & Cto_RowPropietarios("CP") & " - " & Cto_RowPropietarios("Municipio") & " (" & Cto_RowPropietarios("Provincia") & ")"

                    contentBytes(Y).SetTextMatrix(300, X) : contentBytes(Y).ShowText(Microsoft.VisualBasic.Left(texto2, 63))
                    X = X - 10
                Next Cto_RowPropietarios

            End If

            ' Guardo las fechas del contrato
            Sql = "SELECT FechaCertificado, FechaFin FROM CONTRATOS WHERE Ncontrato='" & NCONTRATO & "'"
            ' Completion dates are read again from CONTRATOS by contract number instead of from
            ' the first query's row.
            tbl_Datos = Nothing
            tbl_Datos = New DataTable
            tbl_Datos.TableName = "TablaLectura"
            Cmd_Comun = New SqlCommand(Sql, cn)
            tbl_Datos.Load(Cmd_Comun.ExecuteReader)

            Txt = ""
            If tbl_Datos.Rows.Count <> 0 Then
                ' The gap and page check happen as soon as the query returns a row, even if both
                ' dates turn out to be null and nothing is printed.
                X = X - 10
                If X < 40 Then
                    X = 800 : Y = Y + 1
                    AsegurarPagina(pdfW, contentBytes, Y)
                    segunda = True
                End If
                For Each Cto_RowSQL As DataRow In tbl_Datos.Rows
                    ' The "FINAL DE OBRA" heading is drawn only when at least one of the two dates
                    ' is set. With only FechaFin present, the text starts with a leading space.
                    If Not IsDBNull(Cto_RowSQL("FechaCertificado")) Or Not IsDBNull(Cto_RowSQL("FechaFin")) Then
                        Txt = ""
                        If Not IsDBNull(Cto_RowSQL("FechaCertificado")) Then Txt = Txt & "FECHA CERTIFICADO: " & Cto_RowSQL("FechaCertificado")
                        If Not IsDBNull(Cto_RowSQL("FechaFin")) Then Txt = Txt & " FECHA FIN: " & Cto_RowSQL("FechaFIN")

                        If Txt <> "" Then
                            contentBytes(Y).SetFontAndSize(fontBold, 9)
                            contentBytes(Y).SetTextMatrix(62, X)
                            contentBytes(Y).ShowText("FINAL DE OBRA")
                            X = X - 10
                            contentBytes(Y).SetFontAndSize(fontRegular, 8)
                            contentBytes(Y).SetTextMatrix(62, X) : contentBytes(Y).ShowText(Txt)
                            X = X - 10
                        End If

                    End If
                Next
            End If

            ' Guardo los CFOS Parciales del contrato
            Sql = "SELECT * FROM CONTRATOS_CFO WHERE CFONcontrato='" & NCONTRATO & "' ORDER BY CFOFechaParcial,CFODenominacion DESC"
            ' Partial CFOs are sorted by partial date ascending and, within the same date, by name
            ' descending.
            tbl_Datos = Nothing
            tbl_Datos = New DataTable
            tbl_Datos.TableName = "TablaLectura"
            Cmd_Comun = New SqlCommand(Sql, cn)
            tbl_Datos.Load(Cmd_Comun.ExecuteReader)

            If tbl_Datos.Rows.Count <> 0 Then
                ' Unlike the other sections, this one checks for a page break before taking its
                ' 10-point gap.
                If X < 40 Then
                    X = 800 : Y = Y + 1
                    AsegurarPagina(pdfW, contentBytes, Y)
                    segunda = True
                End If
                X = X - 10
                contentBytes(Y).SetFontAndSize(fontBold, 9)
                contentBytes(Y).SetTextMatrix(62, X) : contentBytes(Y).ShowText("CFO PARCIALES")
                X = X - 10
                contentBytes(Y).SetTextMatrix(62, X) : contentBytes(Y).ShowText("Nº CFO")
                contentBytes(Y).SetTextMatrix(100, X) : contentBytes(Y).ShowText("DENOMINACION")
                contentBytes(Y).SetTextMatrix(180, X) : contentBytes(Y).ShowText("FECHA PARCIAL")
                contentBytes(Y).SetTextMatrix(260, X) : contentBytes(Y).ShowText("FECHA VISADO")
                contentBytes(Y).SetTextMatrix(340, X) : contentBytes(Y).ShowText("VIVIENDAS")
                contentBytes(Y).SetTextMatrix(400, X) : contentBytes(Y).ShowText("OTROS")
                contentBytes(Y).EndText()

                cb_fondo = pdfW.GetOverContent(Y + 1)
                'Pinto la línea
                cb_fondo.SetLineWidth(0.5)
                cb_fondo.SetGrayStroke(0.0)
                cb_fondo.MoveTo(60, X - 2)
                cb_fondo.LineTo(560, X - 2)
                cb_fondo.Stroke()

                contentBytes(Y).BeginText()
                X = X - 10
                ' Each data row is printed a little to the right of its column title, for example
                ' the name at 110 under the title at 100.
                For Each Cto_RowCFO As DataRow In tbl_Datos.Rows
                    If X < 40 Then
                        X = 800 : Y = Y + 1
                        AsegurarPagina(pdfW, contentBytes, Y)
                        segunda = True
                    End If
                    contentBytes(Y).SetFontAndSize(fontRegular, 8)
                    contentBytes(Y).SetTextMatrix(62, X) : contentBytes(Y).ShowText(Cto_RowCFO("CFOID"))

                    contentBytes(Y).SetTextMatrix(110, X) : contentBytes(Y).ShowText(Cto_RowCFO("CFODenominacion"))

                    contentBytes(Y).SetTextMatrix(195, X)
                    ' Dates are printed in dd/MM/yyyy form and only when IsDate accepts the value;
                    ' otherwise the column is left blank for that row.
                    If IsDate(Cto_RowCFO("CFOFechaParcial")) Then contentBytes(Y).ShowText(Format(Cto_RowCFO("CFOFechaParcial"), "dd/MM/yyyy"))

                    contentBytes(Y).SetTextMatrix(275, X)
                    If IsDate(Cto_RowCFO("CFOFechaVisado")) Then contentBytes(Y).ShowText(Format(Cto_RowCFO("CFOFechaVisado"), "dd/MM/yyyy"))

                    ' ToString turns a DBNull into an empty string, so these two columns print
                    ' blank instead of failing. The other-uses column is cut to 40 characters.
                    contentBytes(Y).SetTextMatrix(360, X) : contentBytes(Y).ShowText(Cto_RowCFO("CFONviviendas").ToString)
                    contentBytes(Y).SetTextMatrix(400, X) : contentBytes(Y).ShowText(Microsoft.VisualBasic.Left(Cto_RowCFO("CFOOtros").ToString, 40))

                    X = X - 10
                Next Cto_RowCFO
            End If


            ' La fecha de visado
            Select Case G_ProvinciaColegio_Prefijo
                ' The project visado lines are printed only for the TE college, using the text
                ' built from FECHA1 and Texto1 in the contract loop.
                Case "TE"
                    If Txt_VisadoProyecto <> "" Then
                        X = X - 10
                        contentBytes(Y).SetFontAndSize(fontBold, 9)
                        contentBytes(Y).SetTextMatrix(62, X)
                        contentBytes(Y).ShowText("VISADO PROYECTO")
                        X = X - 10
                        contentBytes(Y).SetFontAndSize(fontRegular, 9)
                        contentBytes(Y).SetTextMatrix(62, X)
                        contentBytes(Y).ShowText(Txt_VisadoProyecto)
                        X = X - 10
                    End If
            End Select

            ' Los registros de entrada
            Sql = "SELECT * FROM Registro_Entradas WHERE RENcontrato='" & NCONTRATO & "' ORDER BY REFechaEntrada DESC"
            ' Incoming registry entries are listed newest first.
            tbl_Datos = Nothing
            tbl_Datos = New DataTable
            tbl_Datos.TableName = "TablaLectura"
            Cmd_Comun = New SqlCommand(Sql, cn)
            tbl_Datos.Load(Cmd_Comun.ExecuteReader)

            ' When the query returns rows, the section takes its 10-point gap, checks for a page
            ' break, and then draws the title, the column titles and the rule.
            If tbl_Datos.Rows.Count <> 0 Then
                X = X - 10
                If X < 40 Then
                    X = 800 : Y = Y + 1
                    AsegurarPagina(pdfW, contentBytes, Y)
                    segunda = True
                End If

                contentBytes(Y).SetFontAndSize(fontBold, 9)
                contentBytes(Y).SetTextMatrix(62, X) : contentBytes(Y).ShowText("REGISTRO ENTRADAS")
                X = X - 10
                contentBytes(Y).SetTextMatrix(62, X) : contentBytes(Y).ShowText("Nº REGISTRO")
                contentBytes(Y).SetTextMatrix(130, X) : contentBytes(Y).ShowText("FECHA")
                contentBytes(Y).SetTextMatrix(250, X) : contentBytes(Y).ShowText("DOCUMENTO")
                contentBytes(Y).SetTextMatrix(400, X) : contentBytes(Y).ShowText("ORIGEN")
                contentBytes(Y).EndText()

                cb_fondo = pdfW.GetOverContent(Y + 1)
                'Pinto la línea
                cb_fondo.SetLineWidth(0.5)
                cb_fondo.SetGrayStroke(0.0)
                cb_fondo.MoveTo(60, X - 2)
                cb_fondo.LineTo(560, X - 2)
                cb_fondo.Stroke()

                contentBytes(Y).BeginText()
                X = X - 10

                For Each Cto_RowEntradas As DataRow In tbl_Datos.Rows
                    If X < 40 Then
                        X = 800 : Y = Y + 1
                        AsegurarPagina(pdfW, contentBytes, Y)
                        segunda = True
                    End If
                    contentBytes(Y).SetFontAndSize(fontRegular, 8)
                    contentBytes(Y).SetTextMatrix(62, X)
                    ' Each column is positioned even when its value is null, so a missing number
                    ' or date leaves a gap without shifting the later columns.
                    If Not IsDBNull(Cto_RowEntradas("RENumeroEntrada")) Then contentBytes(Y).ShowText(Cto_RowEntradas("RENumeroEntrada"))

                    contentBytes(Y).SetTextMatrix(125, X)
                    If Not IsDBNull(Cto_RowEntradas("REFechaEntrada")) Then contentBytes(Y).ShowText(Cto_RowEntradas("REFechaEntrada"))

                    contentBytes(Y).SetTextMatrix(250, X)
                    If Not IsDBNull(Cto_RowEntradas("REDocumento")) Then contentBytes(Y).ShowText(Cto_RowEntradas("REDocumento"))

                    contentBytes(Y).SetTextMatrix(400, X)
                    ' The origin text is cut to 37 characters.
                    If Not IsDBNull(Cto_RowEntradas("REOrigen")) Then contentBytes(Y).ShowText(Microsoft.VisualBasic.Left(Cto_RowEntradas("REOrigen"), 37))

                    X = X - 10
                Next Cto_RowEntradas

            End If

            ' Los registros de Salida
            Sql = "SELECT * FROM Registro_Salidas WHERE RSNcontrato='" & NCONTRATO & "' ORDER BY RSFechaSalida DESC"
            ' Outgoing registry entries are also listed newest first, using the same column layout
            ' as the incoming ones but with a recipient column.
            tbl_Datos = Nothing
            tbl_Datos = New DataTable
            tbl_Datos.TableName = "TablaLectura"
            Cmd_Comun = New SqlCommand(Sql, cn)
            tbl_Datos.Load(Cmd_Comun.ExecuteReader)

            ' As in the CFO section, the page-break check here comes before the 10-point gap.
            If tbl_Datos.Rows.Count <> 0 Then
                If X < 40 Then
                    X = 800 : Y = Y + 1
                    AsegurarPagina(pdfW, contentBytes, Y)
                    segunda = True
                End If
                X = X - 10
                contentBytes(Y).SetFontAndSize(fontBold, 9)
                contentBytes(Y).SetTextMatrix(62, X) : contentBytes(Y).ShowText("REGISTRO SALIDAS")
                X = X - 10
                contentBytes(Y).SetTextMatrix(62, X) : contentBytes(Y).ShowText("Nº REGISTRO")
                contentBytes(Y).SetTextMatrix(130, X) : contentBytes(Y).ShowText("FECHA")
                contentBytes(Y).SetTextMatrix(250, X) : contentBytes(Y).ShowText("DOCUMENTO")
                contentBytes(Y).SetTextMatrix(400, X) : contentBytes(Y).ShowText("DESTINATARIO")
                contentBytes(Y).EndText()

                cb_fondo = pdfW.GetOverContent(Y + 1)
                'Pinto la línea
                cb_fondo.SetLineWidth(0.5)
                cb_fondo.SetGrayStroke(0.0)
                cb_fondo.MoveTo(60, X - 2)
                cb_fondo.LineTo(560, X - 2)
                cb_fondo.Stroke()

                contentBytes(Y).BeginText()
                X = X - 10

                For Each Cto_RowSalidas As DataRow In tbl_Datos.Rows
                    If X < 40 Then
                        X = 800 : Y = Y + 1
                        AsegurarPagina(pdfW, contentBytes, Y)
                        segunda = True
                    End If

                    contentBytes(Y).SetFontAndSize(fontRegular, 8)
                    ' Number, date and document are printed directly from the row, and the
                    ' recipient is cut to 30 characters.
                    contentBytes(Y).SetTextMatrix(62, X) : contentBytes(Y).ShowText(Cto_RowSalidas("RSNumeroSalida"))
                    contentBytes(Y).SetTextMatrix(125, X) : contentBytes(Y).ShowText(Cto_RowSalidas("RSFechaSalida"))

                    contentBytes(Y).SetTextMatrix(250, X) : contentBytes(Y).ShowText(Cto_RowSalidas("RSDocumento"))
                    contentBytes(Y).SetTextMatrix(400, X) : contentBytes(Y).ShowText(Microsoft.VisualBasic.Left(Cto_RowSalidas("RSDestinatario"), 30))

                    X = X - 10
                Next Cto_RowSalidas
            End If

            ' contrato Movimientos
            Sql = "SELECT * FROM Contrato_Movimientos WHERE mov_ncontrato='" & NCONTRATO & "' ORDER BY mov_fecha DESC"
            ' The contract movement history comes last and is ordered by date, newest first.
            tbl_Datos = Nothing
            tbl_Datos = New DataTable
            tbl_Datos.TableName = "TablaLectura"
            Cmd_Comun = New SqlCommand(Sql, cn)
            tbl_Datos.Load(Cmd_Comun.ExecuteReader)

            ' The movements section follows the same sequence as the others: page check, gap,
            ' title, column titles, rule, then rows.
            If tbl_Datos.Rows.Count <> 0 Then
                If X < 40 Then
                    X = 800 : Y = Y + 1
                    AsegurarPagina(pdfW, contentBytes, Y)
                    segunda = True
                End If
                X = X - 10
                contentBytes(Y).SetFontAndSize(fontBold, 9)
                contentBytes(Y).SetTextMatrix(62, X) : contentBytes(Y).ShowText("HISTORICO MOVIMIENTOS")
                X = X - 10
                contentBytes(Y).SetTextMatrix(62, X) : contentBytes(Y).ShowText("Nº MOV")
                contentBytes(Y).SetTextMatrix(130, X) : contentBytes(Y).ShowText("FECHA")
                contentBytes(Y).SetTextMatrix(200, X) : contentBytes(Y).ShowText("DENOMINACION")
                contentBytes(Y).SetTextMatrix(290, X) : contentBytes(Y).ShowText("DESCRIPCION")
                contentBytes(Y).EndText()

                cb_fondo = pdfW.GetOverContent(Y + 1)
                'Pinto la línea
                cb_fondo.SetLineWidth(0.5)
                cb_fondo.SetGrayStroke(0.0)
                cb_fondo.MoveTo(60, X - 2)
                cb_fondo.LineTo(560, X - 2)
                cb_fondo.Stroke()

                contentBytes(Y).BeginText()

                X = X - 10

                For Each Cto_RowMovi As DataRow In tbl_Datos.Rows

                    If X < 40 Then
                        X = 800 : Y = Y + 1
                        AsegurarPagina(pdfW, contentBytes, Y)
                        segunda = True
                    End If

                    contentBytes(Y).SetFontAndSize(fontRegular, 8)
                    ' The movement key goes in the first column, and its date is printed in
                    ' dd/MM/yyyy form only when IsDate accepts the value.
                    contentBytes(Y).SetTextMatrix(62, X) : contentBytes(Y).ShowText(Cto_RowMovi("clave"))

                    contentBytes(Y).SetTextMatrix(125, X)
                    If IsDate(Cto_RowMovi("mov_fecha")) Then contentBytes(Y).ShowText(Format(Cto_RowMovi("mov_fecha"), "dd/MM/yyyy"))

                    contentBytes(Y).SetTextMatrix(200, X) : contentBytes(Y).ShowText(Cto_RowMovi("mov_denominacion"))
                    ' The description is cut to 70 characters, starting at x = 290.
                    contentBytes(Y).SetTextMatrix(290, X) : contentBytes(Y).ShowText(Microsoft.VisualBasic.Left(Cto_RowMovi("mov_descripcion"), 70))
                    X = X - 10
                Next Cto_RowMovi
            End If

            'cerramos el texto de las páginas del PDF Final
            For Each cbPagina As iTextSharp.text.pdf.PdfContentByte In contentBytes
                ' Every page that was given a text block is closed here, so each BeginText made
                ' earlier or in AsegurarPagina gets its matching EndText. Slots that were never
                ' filled stay Nothing and are skipped.
                If cbPagina IsNot Nothing Then cbPagina.EndText()
            Next
            ' FormFlattening turns the filled AcroFields into fixed page content when the stamper
            ' closes.
            contentBytes = Nothing
            pdfW.FormFlattening = True    'No permitimos modificar el PDF
            ' Closing the stamper writes the finished PDF to fsSalida, and the reader is closed
            ' after it.
            pdfW.Close()        'Cerramos el pdf pdfWriter
            pdfR.Close()        'Cerramos el objeto pdfReader
            ' When no page break happened and page two was prepared without error, all drawn data
            ' is on page one, so only that page is copied to a new temporary file and opened.
            ' Otherwise the full output is opened.
            If segunda = False And Control_error = False Then
                Dim FicheroTMP As String
                FicheroTMP = NuevoFicheroTemporal("pdf")
                Copiar_Pagina_Datos_Contrato(FicheroPDF, FicheroTMP, 1)  'solo aparece la primera página
                Process.Start(FicheroTMP)
            Else
                ' This branch opens the complete stamped file, with every page the tables used.
                Process.Start(FicheroSalida)    'abrimos directamente el PDF
            End If
    Catch ex As Exception
        ' pdfW is declared inside the Try and is out of scope here, so only the reader and the
        ' output stream are passed for closing, with Nothing in the stamper's place.
        CerrarSello(pdfR, Nothing, fsSalida)
        MessageBox.Show("Incidencia al crear archivo")
        AlmacenarERROR("Incidencia-268", ex.Message, "Certificado de contrato", False)
    End Try

End Sub

' Prepara la capa de texto de la página Y (0 = primera), añadiéndola al final si no existe
Private Sub AsegurarPagina(pdfW As iTextSharp.text.pdf.PdfStamper, ByRef contentBytes() As iTextSharp.text.pdf.PdfContentByte, Y As Integer)
    ' contentBytes is passed ByRef because ReDim Preserve replaces the array, and the caller must
    ' see the larger one. For example, the initial ReDim gives slots 0 to 2, and Y = 3 grows it to
    ' 0 to 3.
    If Y > UBound(contentBytes) Then ReDim Preserve contentBytes(Y)
    ' A non-empty slot means the page already has an open text block (pages 1 and 2 of the
    ' template are prepared this way), so nothing more is done for it.
    If contentBytes(Y) Is Nothing Then
        ' Page numbers here are 1-based, so slot Y is page Y+1. A page is inserted only when Y+1
        ' is beyond the reader's page count, and it takes the size of page Y, the page before it;
        ' with a two-page template, Y = 2 inserts page 3 with page 2's size.
        If Y + 1 > pdfW.Reader.NumberOfPages Then pdfW.InsertPage(Y + 1, pdfW.Reader.GetPageSize(Y))
        ' The over-content layer of the new page becomes slot Y, and its text block is opened so
        ' that the caller can write to it at once; the closing loop at the end of the main method
        ' closes it.
        contentBytes(Y) = pdfW.GetOverContent(Y + 1)
        contentBytes(Y).BeginText()
    End If
End Sub

End Module

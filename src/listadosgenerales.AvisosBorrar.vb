' Builds a one-page payment notice as a PDF with iTextSharp from the rows of a caller-supplied SQL
' query, then opens the file with its associated program. The issuer block comes from global
' settings chosen by EMPRESA. Only the first query row supplies the recipient, notice number, date
' and contract data, with its owners and members. Every row adds one concept line, and its amounts
' feed running sums that become the footer's subtotal, tax, IRPF withholding and total. All fixed
' text is drawn inside one BeginText/EndText block on the writer's direct content; the
' payment-method paragraph is laid out by ColumnText after that block closes.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Module listadosgenerales

    '****************************************************************************************
    '  IMPRIME LOS AVISOS
    '****************************************************************************************
    Sub imprimir_AVISOS_v1__borrar(ByVal vSQL As String, ByVal ArchivoPlantilla As String, Optional ByVal EMPRESA As String = "COAAT", Optional ByVal FicheroDestino_Final As String = "")
        Dim importe As Single = 0
        ' Despite its name, this ends up holding the IRPF withholding amount computed for the
        ' footer, not a tax rate or tax sum.
        Dim iva As Single = 0
        ' IRPF percentage read from the query rows; the footer uses whatever value is left here
        ' after the loop.
        Dim irpf As Single = 0

        ' Becomes True only when the contract lookup returns at least one row; it gates the
        ' work-data labels and the owner and member queries.
        Dim pintarForaPago As Boolean = False
        Dim pintarConcepto1 As String = "EMITIDO POR:"
        Dim pintarConcepto2 As String = "EMITIDO A:"

        ' Holds the current length of the first concept line while its words are being wrapped.
        Dim ContadorFiltrados As Long
        Dim DatosRecibos_NombreColegio As String
        Dim DatosRecibos_CIFColegio As String
        Dim DatosRecibos_DireccionColegio As String
        Dim DatosRecibos_PoblacionColegio As String
        Dim DatosRecibos_ProvinciaColegio As String

        Dim ContadorLineasJustificar As Integer
        Dim Salto_Texto_Seguir() As String


        Dim Plantilla1 As Integer
        Dim lector1 As DataTable
        Dim lectorTemp As DataTable
        Dim lectorTempContra As DataTable
        Dim comand As SqlClient.SqlCommand
        Dim comandTEMP As SqlClient.SqlCommand
        Dim contador2 As Integer
        Dim fontTimes As BaseFont
        Dim fontTimesBold As BaseFont
        Dim pdfw As PdfWriter
        Dim Columntext As ColumnText
        Dim Linea As Double
        Dim cadena_temp_ImporteIva() As String
        Dim cadena_temp As String
        Dim linea_cadena As Integer
        Dim linea_cadena_justif As Integer
        Dim linea_cadena_justif_SEG As Integer

        Dim Cadena_aux_Expedie As String
        Dim Cadena_aux_Expedie2 As String
        Dim Cadena_aux_cliente As String
        ' valeValor sums the raw amounts of nonzero rows and valeValor2 their unrounded tax; the
        ' footer figures come from the importe_ sums instead.
        Dim valeValor As Double
        Dim valeValor2 As Double
        Dim DatosRecibo_CP As String
        Dim cadena_temp_COLEGIADO As String
        Dim cadena_temp_CLIENTE() As String
        Dim lector_TablaTemp As DataRow
        Dim lector_TablaTemp_Contrato As DataRow
        Dim lector_TablaTemp_Propietarios As DataRow
        Dim Obra_TituloPropietario As Integer
        Dim Obra_Titulopropietario_separado As String
        Dim Lineas_Propietarios As Integer
        Dim lector_TablaTemp_Propietario As DataRow
        Dim lector_TablaTemp_Contrato_Colegiado As DataRow
        Dim Lineas_Colegiados As Integer
        Dim lector_TablaTemp_Propietarios_Colegiado As DataRow
        Dim lector_Concepto_partido() As String

        Dim Nombre_fichero_PDF As String

        ' An empty destination means a new temporary .pdf path; a given path is overwritten
        ' because the stream is opened with FileMode.Create.
        If FicheroDestino_Final <> "" Then
            Nombre_fichero_PDF = FicheroDestino_Final
        Else
            Nombre_fichero_PDF = funcionesGenerales.NuevoFicheroTemporal("pdf")
        End If

        ' Set True only after the document has been closed without an exception; the block after
        ' the Try reads it to choose between opening the file and showing an error.
        Dim ImprimidoCorrecto As Boolean = False

        Dim importe_SUBTOTAL As Double = 0
        Dim importe_IVA As Double = 0
        Dim importe_FINAL As Double = 0
        ' documento and fsPDF are declared outside the Try as Nothing so the Catch can close
        ' whatever was already opened.
        Dim documento As Document = Nothing
        Dim fsPDF As FileStream = Nothing

        Try
            ' The comparison is exact and case-sensitive, so any EMPRESA value other than the
            ' default selects the second set of globals. The postcode line reads "(postcode)
            ' province", for example "(12345) X".
            If EMPRESA = "COAAT" Then
                DatosRecibos_NombreColegio = G_NombreColegio
                DatosRecibos_CIFColegio = G_CIFColegio
                DatosRecibos_DireccionColegio = G_DireccionColegio
                DatosRecibos_PoblacionColegio = G_PoblacionColegio
                DatosRecibo_CP = "(" & G_CPColegio & ") " & G_ProvinciaColegio
            Else
                DatosRecibos_NombreColegio = G_NombreColegio2
                DatosRecibos_CIFColegio = G_CIFColegio2
                DatosRecibos_DireccionColegio = G_DireccionColegio2
                DatosRecibos_PoblacionColegio = G_PoblacionColegio2
                DatosRecibo_CP = "(" & G_CPColegio2 & ") " & G_ProvinciaColegio2
            End If


            ' Everything below is placed at absolute coordinates in points from the bottom-left
            ' corner, so the 72-point margins do not move the drawn text.
            documento = New Document(PageSize.LETTER, 72, 72, 72, 72)
            ' FileShare.None locks the file while it is written; if another program holds it open,
            ' this throws and the Catch logs the failure.
            fsPDF = New FileStream(Nombre_fichero_PDF, FileMode.Create, FileAccess.Write, FileShare.None)
            pdfw = PdfWriter.GetInstance(documento, fsPDF)
            documento.Open()
            Dim imagen As Image
            ' The path is a plain concatenation with no separator added, so G_PathReportsNET must
            ' end with one. The image goes at x=40, y=0, scaled to 24.8%, as the page's printed
            ' form.
            imagen = Image.GetInstance(G_PathReportsNET & ArchivoPlantilla)
            imagen.SetAbsolutePosition(40, 0)
            imagen.ScalePercent(24.8)
            documento.Add(imagen)

            Dim pdftext As PdfContentByte
            pdftext = pdfw.DirectContent
            ' Both fonts are the standard Helvetica faces with the CP1252 encoding and are not
            ' embedded in the file.
            fontTimes = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
            fontTimesBold = BaseFont.CreateFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

            ' Indexes 0 to 6 receive code, name, address, town, postcode, province and DNI in the
            ' recipient block.
            ReDim cadena_temp_CLIENTE(7)
            Dim Titulos_Cabecera_Titulos() As String

            ' The "TE" prefix switches every tax label from IVA to IGIC; the same test is repeated
            ' wherever a tax label is drawn.
            If G_ProvinciaColegio_Prefijo = "TE" Then
                Titulos_Cabecera_Titulos = New String() {"CONCEPTOS", "IMPORTE", "%IGIC", "IGIC", "TOTAL"}
            Else
                Titulos_Cabecera_Titulos = New String() {"CONCEPTOS", "IMPORTE", "%IVA", "IVA", "TOTAL"}
            End If

            Columntext = New ColumnText(pdftext)

            lector1 = New DataTable
            lectorTemp = New DataTable
            lectorTempContra = New DataTable

            lector1.TableName = "tablalectura"
            comand = New SqlClient.SqlCommand(vSQL, cn)
            ' vSQL runs exactly as given. Its rows must carry CodColegiado, FVCCliente,
            ' NumFactCompleto, NumFact, Fecha, NumContrato, Concepto, Importe, iva and IRPF, and
            ' their order is the order of the printed lines.
            lector1.Load(comand.ExecuteReader)

            pdftext.BeginText() 'PRIMER ESPACIO DE COAAT
            pdftext.SetFontAndSize(fontTimesBold, 8)
            pdftext.SetTextMatrix(60, 673)
            ' Section captions over the issuer column (x=60) and the recipient column (x=330),
            ' both at y=673.
            pdftext.ShowText(pintarConcepto1)
            pdftext.SetTextMatrix(330, 673)
            pdftext.ShowText(pintarConcepto2)

            Dim Cadena_Nombre_Colegio1, Cadena_Nombre_Colegio2 As String
            Dim i As Integer

            Cadena_Nombre_Colegio1 = ""
            Cadena_Nombre_Colegio2 = ""
            Dim DatosRecibos_NombreColegio_Temp() As String

            ' The issuer name is split on single spaces. Words 0 to 5 go on the first line at
            ' y=653 and the rest on y=643, so an eight-word name prints six words and then two.
            ' Repeated spaces yield empty entries that count as words.
            DatosRecibos_NombreColegio_Temp = DatosRecibos_NombreColegio.Split(" ".ToCharArray)
            For i = 0 To DatosRecibos_NombreColegio_Temp.Length - 1
                If i <= 5 Then
                    Cadena_Nombre_Colegio1 = Cadena_Nombre_Colegio1 & DatosRecibos_NombreColegio_Temp(i) & " "
                Else
                    Cadena_Nombre_Colegio2 = Cadena_Nombre_Colegio2 & DatosRecibos_NombreColegio_Temp(i) & " "
                End If
            Next
            pdftext.SetTextMatrix(60, 653)
            pdftext.ShowText(Cadena_Nombre_Colegio1)
            pdftext.SetTextMatrix(60, 643)
            pdftext.ShowText(Cadena_Nombre_Colegio2)
            ' The remaining issuer lines step down 10 points each, from 633 to 603.
            pdftext.SetFontAndSize(fontTimes, 8)
            pdftext.SetTextMatrix(60, 633)
            pdftext.ShowText(DatosRecibos_CIFColegio)
            pdftext.SetTextMatrix(60, 623)
            pdftext.ShowText(DatosRecibos_DireccionColegio)
            pdftext.SetTextMatrix(60, 613)
            pdftext.ShowText(DatosRecibos_PoblacionColegio)
            pdftext.SetTextMatrix(60, 603)
            pdftext.ShowText(DatosRecibo_CP)


            ' Table header row at y=460. Columns start at x=60 for the concept and at 360, 440,
            ' 485 and 530 for the amount, rate, tax and total.
            pdftext.SetFontAndSize(fontTimes, 8)       'REALIZAMOS LAS CABECERAS DE LA LINEA 1               
            pdftext.SetTextMatrix(60, 460)
            pdftext.ShowText(Titulos_Cabecera_Titulos(0))
            pdftext.SetTextMatrix(360, 460)
            pdftext.ShowText(Titulos_Cabecera_Titulos(1))
            pdftext.SetTextMatrix(440, 460)
            If G_ProvinciaColegio_Prefijo = "TE" Then
                pdftext.ShowText("%IGIC")
            Else
                pdftext.ShowText("%IVA")
            End If
            pdftext.SetTextMatrix(485, 460)
            If G_ProvinciaColegio_Prefijo = "TE" Then
                pdftext.ShowText("IGIC")
            Else
                pdftext.ShowText("IVA")
            End If
            pdftext.SetTextMatrix(530, 460)
            pdftext.ShowText(Titulos_Cabecera_Titulos(4))

            pdftext.SetFontAndSize(fontTimesBold, 12)

            pdftext.SetTextMatrix(60, 200)


            ' Footer labels sit at x=410: subtotal at y=205, tax at 190 and total at 160. The IRPF
            ' label at 175 is drawn after the loop, once its rate is known.
            pdftext.SetTextMatrix(410, 205)        'REALIZAMOS LAS CABECERAS DE LA LINEA 1     
            pdftext.SetFontAndSize(fontTimesBold, 8)
            pdftext.ShowText("SUBTOTAL:")   'REALIZAMOS LAS CABECERAS DE LA LINEA 1               
            pdftext.SetTextMatrix(410, 190)
            If G_ProvinciaColegio_Prefijo = "TE" Then
                pdftext.ShowText("IGIC:")
            Else
                pdftext.ShowText("IVA:")
            End If
            pdftext.SetTextMatrix(410, 160)

            pdftext.ShowText("TOTAL:")

            pdftext.SetFontAndSize(fontTimes, 8)

            ' Default payment text; the Select on the upper-cased province name replaces it for
            ' the listed provinces, and any other province keeps the default. A vbCrLf inside the
            ' text forces a line break when ColumnText lays it out.
            Dim formadePAGO As String = "Forma de pago a través de Transferencia"
            Select Case UCase(G_ProvinciaColegio)
                Case "BURGOS"
                    formadePAGO = "El pago de este aviso de factura podrá efectuarse de lunes a viernes en este Colegio a través de ingreso o transferencia bancaria en algunas de las siguientes cuentas: LA CAIXA(ES00-0000-0000-00-0000000001) o BANCO SABADELL ATLÁNTICO (ES00-0000-0000-0000-0000-0002) indicando el número de expediente."
                Case "CACERES"
                    formadePAGO = "El pago de este aviso de factura podrá efectuarse a través de transferencia bancaria en la siguiente cuenta:" & vbCrLf & "LIBERBANK ES00-0000-0000-00-0000000003"
                Case "CORDOBA"
                    formadePAGO = "El pago de este aviso de factura podrá efectuarse a través de transferencia bancaria en la siguiente cuenta:" & vbCrLf & "BANCO POPULAR: ES00-0000-0000-0000-0000-0004"
                Case "CUENCA"
                    formadePAGO = "El pago de este aviso de factura podrá efectuarse a través de transferencia bancaria en la siguiente cuenta:" & vbCrLf & "CAJA RURAL DE CASTILLA-LA MANCHA ES00-0000-0000-0000-0000-0005"
                Case "LA RIOJA"
                    formadePAGO = "Transferencia a Bankia: ES0000000000000000000006"
            End Select

            valeValor = 0
            valeValor2 = 0
            Dim lineLleva1 As Integer = 505
            Dim linealleva2 As Integer = 440
            ' contador2 is 1 only on the first row because it is set to 0 at the end of every
            ' iteration, so the header block below runs once.
            contador2 = 1
            Dim E As Integer = 0
            For Each fila As DataRow In lector1.Rows
                If contador2 = 1 Then
                    vSQL = "SELECT CColegiadooficial as Codigo, Nombre, Direccion, Poblacion, CP, Provincia, DNI FROM COLEGIADOS WHERE CColegiado=@Codigo"
                    Dim valorCodigo As Object = fila("CodColegiado")
                    ' The recipient is a member looked up by CodColegiado unless FVCCliente is
                    ' non-null and nonzero, in which case the client table is used. Both queries
                    ' alias their key to Codigo and the client's Localidad to Poblacion, so the
                    ' reads below work on either result.
                    If Not IsDBNull(fila("FVCCliente")) Then
                        If fila("FVCCliente") <> 0 Then
                            vSQL = "SELECT *,CCliente as Codigo,Localidad as Poblacion FROM CLIENTES WHERE CCliente =@Codigo"
                            valorCodigo = fila("FVCCliente")
                        End If
                    End If
                    lectorTemp.TableName = "tablalecturatemp"
                    comandTEMP = New SqlClient.SqlCommand(vSQL, cn)
                    comandTEMP.Parameters.AddWithValue("@Codigo", valorCodigo)
                    lectorTemp.Load(comandTEMP.ExecuteReader)
                    ' When the lookup returns nothing, the recipient block stays blank. A null
                    ' column becomes an empty string.
                    For Each lector_TablaTemp In lectorTemp.Rows
                        pdftext.SetFontAndSize(fontTimes, 8) 'DATOS DEL CLIENTE 
                        If Not IsDBNull(lector_TablaTemp("Codigo")) Then cadena_temp_CLIENTE(0) = lector_TablaTemp("Codigo") Else cadena_temp_CLIENTE(0) = "" 'NumColegiado 
                        If Not IsDBNull(lector_TablaTemp("Nombre")) Then cadena_temp_CLIENTE(1) = lector_TablaTemp("Nombre") Else cadena_temp_CLIENTE(1) = "" 'Nombre
                        If Not IsDBNull(lector_TablaTemp("Direccion")) Then cadena_temp_CLIENTE(2) = lector_TablaTemp("Direccion") Else cadena_temp_CLIENTE(2) = "" 'Direccion
                        If Not IsDBNull(lector_TablaTemp("Poblacion")) Then cadena_temp_CLIENTE(3) = lector_TablaTemp("Poblacion") Else cadena_temp_CLIENTE(3) = "" 'Poblacion
                        If Not IsDBNull(lector_TablaTemp("CP")) Then cadena_temp_CLIENTE(4) = lector_TablaTemp("CP") Else cadena_temp_CLIENTE(4) = "" 'CP
                        If Not IsDBNull(lector_TablaTemp("Provincia")) Then cadena_temp_CLIENTE(5) = lector_TablaTemp("Provincia") Else cadena_temp_CLIENTE(5) = "" 'Provincia
                        If Not IsDBNull(lector_TablaTemp("DNI")) Then cadena_temp_CLIENTE(6) = lector_TablaTemp("DNI") Else cadena_temp_CLIENTE(6) = "" 'DNI

                        ' The recipient heading "(code) name" is wrapped like the issuer name, six
                        ' words on y=653 and the rest on y=643, but at x=330.
                        cadena_temp = "(" & cadena_temp_CLIENTE(0) & ") " & cadena_temp_CLIENTE(1)
                        Cadena_Nombre_Colegio1 = "" : Cadena_Nombre_Colegio2 = ""
                        Dim DatosRecibos_NombreCliente_Temp() As String

                        DatosRecibos_NombreCliente_Temp = cadena_temp.Split(" ".ToCharArray)
                        For i = 0 To DatosRecibos_NombreCliente_Temp.Length - 1
                            If i <= 5 Then
                                Cadena_Nombre_Colegio1 = Cadena_Nombre_Colegio1 & DatosRecibos_NombreCliente_Temp(i) & " "
                            Else
                                Cadena_Nombre_Colegio2 = Cadena_Nombre_Colegio2 & DatosRecibos_NombreCliente_Temp(i) & " "
                            End If
                        Next

                        pdftext.SetFontAndSize(fontTimesBold, 8)
                        pdftext.SetTextMatrix(330, 653)
                        pdftext.ShowText(Cadena_Nombre_Colegio1)
                        pdftext.SetTextMatrix(330, 643)
                        pdftext.ShowText(Cadena_Nombre_Colegio2)
                        pdftext.SetFontAndSize(fontTimes, 8)
                        pdftext.SetTextMatrix(330, 633)
                        pdftext.ShowText(cadena_temp_CLIENTE(2))
                        pdftext.SetTextMatrix(330, 623)
                        pdftext.ShowText(cadena_temp_CLIENTE(3))
                        pdftext.SetTextMatrix(330, 613)
                        cadena_temp = "CP (" & cadena_temp_CLIENTE(4) & ") " & cadena_temp_CLIENTE(5)
                        pdftext.ShowText(cadena_temp)
                        pdftext.SetTextMatrix(330, 603)
                        cadena_temp = "DNI/CIF: " & cadena_temp_CLIENTE(6)
                        pdftext.ShowText(cadena_temp)

                    Next

                    pdftext.SetTextMatrix(60, 560)
                    ' The notice number is NumFactCompleto followed directly by NumFact with no
                    ' separator. The date uses the default string conversion of Fecha.
                    cadena_temp = "AVISO Nº " & fila("NumFactCompleto") & fila("NumFact")
                    pdftext.ShowText(cadena_temp)
                    pdftext.SetTextMatrix(220, 560)
                    cadena_temp = "FECHA: " & fila("Fecha")
                    pdftext.ShowText(cadena_temp)

                    vSQL = "SELECT * FROM CONTRATOS WHERE NContrato =@NContrato"

                    ' A fresh DataTable is used for each lookup so rows from the previous query
                    ' are not mixed into the next one.
                    lectorTemp = Nothing
                    lectorTemp = New DataTable
                    lectorTemp.TableName = "tablalecturatemp"
                    comandTEMP = New SqlClient.SqlCommand(vSQL, cn)
                    comandTEMP.Parameters.AddWithValue("@NContrato", fila("NumContrato"))
                    lectorTemp.Load(comandTEMP.ExecuteReader)


                    For Each lector_TablaTemp_Contrato In lectorTemp.Rows
                        pdftext.SetTextMatrix(450, 548)
                        ' The expedient code goes at x=450, y=548; a null value leaves only the
                        ' caption.
                        cadena_temp = "Cod Expediente: " : If Not IsDBNull(lector_TablaTemp_Contrato("CodExpediente")) Then cadena_temp = cadena_temp & lector_TablaTemp_Contrato("CodExpediente")
                        pdftext.ShowText(cadena_temp)

                        cadena_temp = ""
                        If Not IsDBNull(lector_TablaTemp_Contrato("ClaseTrabajo")) Then cadena_temp = lector_TablaTemp_Contrato("ClaseTrabajo")
                        Cadena_Nombre_Colegio1 = "" : Cadena_Nombre_Colegio2 = ""
                        Dim DatosRecibos_ClaseTrabajo_Temp() As String

                        ' The work type wraps after ten words (indexes 0 to 9), on y=535 and then
                        ' y=525.
                        DatosRecibos_ClaseTrabajo_Temp = cadena_temp.Split(" ".ToCharArray)
                        For i = 0 To DatosRecibos_ClaseTrabajo_Temp.Length - 1
                            If i <= 9 Then
                                Cadena_Nombre_Colegio1 = Cadena_Nombre_Colegio1 & DatosRecibos_ClaseTrabajo_Temp(i) & " "
                            Else
                                Cadena_Nombre_Colegio2 = Cadena_Nombre_Colegio2 & DatosRecibos_ClaseTrabajo_Temp(i) & " "
                            End If
                        Next

                        pdftext.SetTextMatrix(125, 535)
                        pdftext.ShowText(Cadena_Nombre_Colegio1)
                        pdftext.SetTextMatrix(125, 525)
                        pdftext.ShowText(Cadena_Nombre_Colegio2)

                        pdftext.SetTextMatrix(465, 535)
                        ' The format groups thousands and fixes two decimals with the current
                        ' culture's separators, so 1234.5 prints as 1,234.50 € or 1.234,50 €.
                        cadena_temp = "Presupuesto: " : If Not IsDBNull(lector_TablaTemp_Contrato("Presupuesto")) Then cadena_temp = cadena_temp & Format(lector_TablaTemp_Contrato("Presupuesto"), "##,##0.00 €")
                        pdftext.ShowText(cadena_temp)

                        pdftext.SetTextMatrix(125, 515)
                        cadena_temp = "" : If Not IsDBNull(lector_TablaTemp_Contrato("Emplazamiento")) Then cadena_temp = lector_TablaTemp_Contrato("Emplazamiento")
                        pdftext.ShowText(cadena_temp)
                        pintarForaPago = True
                    Next
                    ' The labels are drawn only when a contract row exists; otherwise the notice
                    ' carries no work data, owners or members.
                    If pintarForaPago = True Then
                        pdftext.SetTextMatrix(60, 548)
                        pdftext.ShowText("DATOS IDENTIFICATIVOS DE LA OBRA")
                        pdftext.SetTextMatrix(60, 535)
                        pdftext.ShowText("Tipo de Obra:")
                        pdftext.SetTextMatrix(60, 515)
                        pdftext.ShowText("Emplazamiento:")
                        pdftext.SetTextMatrix(60, 505)
                        pdftext.ShowText("Propietario:")
                        pdftext.SetTextMatrix(60, 495)
                        pdftext.ShowText("Colegiados:")

                        ' Owners are reached through the CONTRATADOPOR link table for the first
                        ' row's contract.
                        vSQL = "SELECT PROPIETARIOS.* FROM PROPIETARIOS, CONTRATADOPOR WHERE CONTRATADOPOR.CPorContrato =@NContrato AND CONTRATADOPOR.CPorPropietario= PROPIETARIOS.CodPropietario"
                        lectorTemp = Nothing
                        lectorTemp = New DataTable
                        lectorTemp.TableName = "tablalecturatemp"
                        comandTEMP = New SqlClient.SqlCommand(vSQL, cn)
                        comandTEMP.Parameters.AddWithValue("@NContrato", fila("NumContrato"))
                        lectorTemp.Load(comandTEMP.ExecuteReader)
                        ' Counter, separator and text restart here. The first three rows are
                        ' joined with " y " as "CIF - name", and a null CIF drops its "CIF - "
                        ' part. Every row after the third appends " y otros ...", so four owners
                        ' print "A y B y C y otros ...".
                        Obra_TituloPropietario = 1 : Obra_Titulopropietario_separado = "" : cadena_temp = ""
                        For Each lector_TablaTemp_Propietarios In lectorTemp.Rows
                            If Obra_TituloPropietario <= 3 Then
                                cadena_temp = cadena_temp & Obra_Titulopropietario_separado
                                If Not IsDBNull(lector_TablaTemp_Propietarios("Cif")) Then cadena_temp = cadena_temp & Trim(lector_TablaTemp_Propietarios("Cif")) & " - "
                                If Not IsDBNull(lector_TablaTemp_Propietarios("Nombre")) Then cadena_temp = cadena_temp & Trim(lector_TablaTemp_Propietarios("Nombre"))
                            Else
                                cadena_temp = cadena_temp & " y otros ..."
                            End If
                            Obra_Titulopropietario_separado = " y "
                            Obra_TituloPropietario = Obra_TituloPropietario + 1
                        Next
                        ' All owners share one line at the current lineLleva1 height; long text is
                        ' not wrapped.
                        pdftext.SetTextMatrix(125, lineLleva1)
                        pdftext.ShowText(cadena_temp)
                        cadena_temp = ""
                        lineLleva1 = lineLleva1 - 10

                        ' Members of the contract come through CONTRATOSCOLEGIADOS and follow the
                        ' same three-then-"y otros" joining, using the official member code.
                        vSQL = "SELECT COLEGIADOS.CCOLEGIADOOFICIAL, COLEGIADOS.NOMBRE FROM COLEGIADOS, CONTRATOSCOLEGIADOS WHERE CONTRATOSCOLEGIADOS.CNCONTRATO =@NContrato AND CONTRATOSCOLEGIADOS.CCCOLEGIADO= COLEGIADOS.CCOLEGIADO"
                        lectorTemp = Nothing
                        lectorTemp = New DataTable
                        lectorTemp.TableName = "tablalecturatemp"
                        comandTEMP = New SqlClient.SqlCommand(vSQL, cn)
                        comandTEMP.Parameters.AddWithValue("@NContrato", fila("NumContrato"))
                        lectorTemp.Load(comandTEMP.ExecuteReader)
                        Obra_TituloPropietario = 1 : Obra_Titulopropietario_separado = "" : cadena_temp = ""
                        For Each lector_TablaTemp_Propietarios_Colegiado In lectorTemp.Rows
                            If Obra_TituloPropietario <= 3 Then
                                cadena_temp = cadena_temp & Obra_Titulopropietario_separado
                                If Not IsDBNull(lector_TablaTemp_Propietarios_Colegiado("CCOLEGIADOOFICIAL")) Then cadena_temp = cadena_temp & Trim(lector_TablaTemp_Propietarios_Colegiado("CCOLEGIADOOFICIAL")) & " - "
                                If Not IsDBNull(lector_TablaTemp_Propietarios_Colegiado("Nombre")) Then cadena_temp = cadena_temp & Trim(lector_TablaTemp_Propietarios_Colegiado("Nombre"))
                            Else
                                cadena_temp = cadena_temp & " y otros ..."
                            End If
                            Obra_Titulopropietario_separado = " y "
                            Obra_TituloPropietario = Obra_TituloPropietario + 1
                        Next
                        pdftext.SetTextMatrix(125, lineLleva1)
                        pdftext.ShowText(cadena_temp)
                        cadena_temp = ""
                        lineLleva1 = lineLleva1 - 10
                    End If
                End If ' Contador 2, la cabecera que solo va una primera vez

                ' This part runs for every row, including the first, and adds one concept line per
                ' row.
                cadena_temp = fila("Concepto")

                Cadena_Nombre_Colegio1 = "" : Cadena_Nombre_Colegio2 = ""
                Dim DatosRecibos_NombreColegio_Temp2() As String

                ' Words go to the first line while its length, measured before each word is added,
                ' is at most 50 characters. A line of 48 characters plus a 10-character word
                ' becomes 59, and every later word then goes to the second line, 10 points lower,
                ' which has no length limit.
                DatosRecibos_NombreColegio_Temp2 = cadena_temp.Split(" ".ToCharArray)
                For i = 0 To DatosRecibos_NombreColegio_Temp2.Length - 1
                    ContadorFiltrados = Len(Cadena_Nombre_Colegio1)
                    If ContadorFiltrados <= 50 Then
                        Cadena_Nombre_Colegio1 = Cadena_Nombre_Colegio1 & DatosRecibos_NombreColegio_Temp2(i) & " "
                    Else

                        Cadena_Nombre_Colegio2 = Cadena_Nombre_Colegio2 & DatosRecibos_NombreColegio_Temp2(i) & " "
                    End If
                Next
                pdftext.SetTextMatrix(60, linealleva2)
                pdftext.ShowText(Cadena_Nombre_Colegio1)
                If Cadena_Nombre_Colegio2 <> "" Then
                    pdftext.SetTextMatrix(60, linealleva2 - 10)

                    pdftext.ShowText(Cadena_Nombre_Colegio2)
                End If

                ' Math.Round without a MidpointRounding argument rounds midpoints to even, while
                ' the tax and total sums use Format.
                importe_SUBTOTAL = importe_SUBTOTAL + Math.Round(fila("Importe"), 2)
                ' The line tax is Importe times iva over 100, formatted to two decimals and parsed
                ' back. For 123.45 at 21%, 25.9245 becomes "25.92" and then 25.92. The "0.00"
                ' format has no group separator, so CDbl parses it back in the same culture.
                importe_IVA = importe_IVA + CDbl(Format(fila("Importe") * fila("iva") / 100, "0.00"))
                ' TOTAL adds each amount and tax rounded the same way (Format, half away from
                ' zero), so it matches SUBTOTAL + IVA - IRPF.
                importe_FINAL = importe_FINAL + CDbl(Format(fila("Importe"), "0.00")) + CDbl(Format(fila("Importe") * fila("iva") / 100, "0.00"))

                ' A zero amount prints only the concept; its tax and total columns stay blank, and
                ' that row's IRPF is not read.
                If fila("Importe") = 0 Then
                    cadena_temp = ""
                    pdftext.SetTextMatrix(360, linealleva2)
                    pdftext.ShowText(cadena_temp) 'la línea es el importe.
                Else
                    cadena_temp = Format(fila("Importe"), "##,#0.00 €")
                    ' Alignment 2 is right alignment, so the amount ends at x=390, the rate at
                    ' 460, the tax at 505 and the line total at 555, all unrotated.
                    pdftext.ShowTextAligned(2, cadena_temp, 390, linealleva2, 0) 'la línea es el importe.

                    ' The rate is printed as stored, followed by " %".
                    cadena_temp = fila("iva") & " %"
                    pdftext.ShowTextAligned(2, cadena_temp, 460, linealleva2, 0)

                    ' The displayed tax and line total are formatted from the unrounded value, so
                    ' they round half away from zero, as the footer does.
                    Dim valorIva As Double = fila("Importe") * fila("iva") / 100
                    valeValor2 = valeValor2 + valorIva
                    cadena_temp = Format(valorIva, "##,#0.00 €")
                    pdftext.ShowTextAligned(2, cadena_temp, 505, linealleva2, 0)
                    ' valorIva is reused here to hold the line total, amount plus tax.
                    valorIva = fila("Importe") + valorIva
                    cadena_temp = Format(valorIva, "##,#0.00 €")
                    pdftext.ShowTextAligned(2, cadena_temp, 555, linealleva2, 0)
                    valeValor = valeValor + fila("Importe")
                    ' Each nonzero row overwrites this, so the footer uses the last such row's
                    ' IRPF rate, or 0 when there is none.
                    irpf = CType(fila("IRPF"), Single)
                End If 'Importe = 0

                ' No new page is started. Row n is drawn at y = 440 - 25·(n-1), so the tenth row
                ' lands at 215.
                linealleva2 = linealleva2 - 25
                E = E + 1

                contador2 = 0
            Next
            ' Footer amounts are right-aligned at x=555 on the same heights as their labels.
            Dim valor_icres As Double
            valor_icres = 0
            cadena_temp = Format(importe_SUBTOTAL, "##,#0.00 €")
            pdftext.ShowTextAligned(2, cadena_temp, 555, 205, 0)
            cadena_temp = Format(importe_IVA, "##,#0.00 €")
            pdftext.ShowTextAligned(2, cadena_temp, 555, 190, 0)

            ' Withholding = subtotal × IRPF% rounded to two decimals. A subtotal of 1000 with IRPF
            ' 15 gives 150.00, printed on the IRPF row at y=175.
            iva = Math.Round(importe_SUBTOTAL * irpf / 100, 2)
            cadena_temp = Format(iva, "##,#0.00 €")
            pdftext.ShowTextAligned(2, cadena_temp, 555, 175, 0)

            ' The total is the sum of line totals minus the withholding. One line of 1000 at 21%
            ' with IRPF 15 gives 1000 + 210 - 150 = 1060.
            importe_FINAL = importe_FINAL - iva
            cadena_temp = Format(Math.Round(importe_FINAL, 2), "##,#0.00 €")
            pdftext.ShowTextAligned(2, cadena_temp, 555, 160, 0)

            pdftext.SetFontAndSize(fontTimesBold, 8)
            ' The label shows the rate used, for example "IRPF (15%):", left-aligned (alignment 0)
            ' at x=410.
            cadena_temp = "IRPF (" & irpf & "%):"
            pdftext.ShowTextAligned(0, cadena_temp, 410, 175, 0)

            ' Closes the single text block; ColumnText below writes its own text and must come
            ' after this.
            pdftext.EndText()

            If Trim(formadePAGO) <> "" Then
                ' The paragraph is laid out in bold Helvetica 8 with 10-point leading inside the
                ' box from x=45 to 380 and y=170 to 220. ColumnText.Go draws only what fits in
                ' that box.
                Columntext.SetSimpleColumn(New Phrase(New Chunk("FORMA DE PAGO: " & formadePAGO, FontFactory.GetFont("Helvetica", 8.0F, Font.BOLD))), 45, 220, 380, 170, 10, Element.ALIGN_LEFT)
                Columntext.Go()
            End If

            ' The document must be fully closed here, writing out the finished PDF, before the
            ' file is opened below.
            pdfw.Flush()
            documento.Close()
            pdfw.Close()
            pdfw = Nothing
            documento = Nothing
            pdftext = Nothing

            ImprimidoCorrecto = True
        Catch exc As Exception
            ' The error is logged with its message and is not rethrown; the caller learns of the
            ' failure only through the message box below.
            AlmacenarERROR("Incidencia-242-1", exc.Message, "Imprimir_Aviso_v1", False)
            ImprimidoCorrecto = False
            Try
                ' Closing a half-built document can itself throw, so it gets its own guard; the
                ' stream is then closed so the file is no longer held open.
                If documento IsNot Nothing AndAlso documento.IsOpen() Then documento.Close()
            Catch
            End Try
            If fsPDF IsNot Nothing Then fsPDF.Close()

        End Try

        Try
            If ImprimidoCorrecto Then
                ' Process.Start with a file path opens the PDF in the program associated with .pdf
                ' files.
                System.Diagnostics.Process.Start(Nombre_fichero_PDF)
            Else
                MsgBox("Incidencia-242-2. No pudo imprimirse la factura", vbExclamation, "syveZo")
            End If

        Catch exc3 As Exception
            ' A failure to launch the viewer is logged under its own code and does not affect the
            ' file already written.
            AlmacenarERROR("Incidencia-36", exc3.Message, "Imprimir_factura_v1", False)

        End Try

    End Sub

End Module

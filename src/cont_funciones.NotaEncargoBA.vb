' Fills the AcroForm fields of the NotaEncargo.pdf template with one contract's data, flattens the
' form into a new temporary PDF and opens that file with the system's default viewer. A single
' method runs three queries on the shared connection cn, in order: the contract joined with its
' statistics row, then its owners, then its assigned members. Each result set writes straight into
' the same AcroFields object held by one PdfStamper, so a later query can overwrite a field set by
' an earlier one. Any exception is reported in a message box rather than rethrown.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf


Partial Module cont_funciones

    ''' <summary>
    ''' Builds and opens the PDF for contract ncontrato; nothing is returned, and the only outputs
    ''' are the temporary file and the viewer process.
    ''' </summary>
    Public Sub imprimirNotaEncargoBA(ncontrato As Long)


        Dim codigo As Long = ncontrato
        Dim nombreFichero As String


        Dim tabla As DataTable
        Dim comando As SqlCommand
        Dim i As Integer
        Dim campo As String
        Dim plantillaPDF As String
        Dim ficheroPDF As iTextSharp.text.pdf.PdfStamper
        Dim lector As iTextSharp.text.pdf.PdfReader = Nothing
        Dim salida As FileStream = Nothing
        Dim formPDF As iTextSharp.text.pdf.AcroFields

        Try
            ' G_PathReportsNET is concatenated directly, so it must already end with a path
            ' separator for the template to be found.
            plantillaPDF = G_PathReportsNET + "NotaEncargo.pdf"
            ' The output goes to a fresh temporary file with a pdf extension, so repeated runs do
            ' not overwrite each other's documents.
            nombreFichero = funcionesGenerales.NuevoFicheroTemporal("pdf")
            campo = nombreFichero
            lector = New iTextSharp.text.pdf.PdfReader(plantillaPDF)
            salida = New FileStream(campo, FileMode.Create)
            ' The stamper reads the template through lector and writes the filled copy into
            ' salida; both stay open until the Finally block.
            ficheroPDF = New iTextSharp.text.pdf.PdfStamper(lector, salida)
            ' Every SetField below targets this field collection; a name that the template does
            ' not define has no visible effect.
            formPDF = ficheroPDF.AcroFields

            ' Fixed 21% rate used only for the fee lines; for HonorariosPropiedad 1000 the tax is
            ' 210 and the total is 1210.
            Dim IVA As Double = 0.21
            Dim total As Double
            total = 0
            Dim parametro As String
            Dim lugar As String

            ' Joins contratos to estadistica on ncontrato = encontrato, so a contract with no
            ' statistics row returns no rows and the first loop writes nothing.
            parametro = "select * from contratos, estadistica where ncontrato=" & codigo & " and ncontrato=encontrato"
            comando = New SqlClient.SqlCommand(parametro, cn)

            tabla = New DataTable
            tabla.TableName = "tablalectura"
            tabla.Load(comando.ExecuteReader())

            Dim fila As DataRow
            ' Every joined row writes to the same fields, so if several rows come back the last
            ' one wins.
            For Each fila In tabla.Rows
                If Not IsDBNull(fila.Item("CodExpediente")) Then
                    formPDF.SetField("NRegistro", fila.Item("CodExpediente"))
                End If

                If Not IsDBNull(fila.Item("FechaContrato")) Then
                    lugar = formPDF.SetField("FechaContrato", fila.Item("FechaContrato"))
                End If

                If Not IsDBNull(fila.Item("CodVisado")) Then
                    formPDF.SetField("NVisado", fila.Item("CodVisado"))
                End If

                If Not IsDBNull(fila.Item("FechaVisado")) Then
                    lugar = formPDF.SetField("FechaVisado", fila.Item("FechaVisado"))
                End If


                ' Both flags must be non-null before either box is touched. If both are 0, only
                ' ChkNinguno is set; otherwise each box gets SI or NO. For example, cchkVO 1 with
                ' Cvctp 0 gives ChkVO SI and ChkVV NO.
                If Not IsDBNull(fila.Item("cchkVO")) Then
                    If Not IsDBNull(fila.Item("Cvctp")) Then
                        If ((fila.Item("cchkVO") = 0) And (fila.Item("Cvctp") = 0)) Then
                            formPDF.SetField("ChkNinguno", "SI")
                        Else
                            If (fila.Item("cchkVO") = 0) Then formPDF.SetField("ChkVO", "NO") Else formPDF.SetField("ChkVO", "SI")
                            If (fila.Item("Cvctp") = 0) Then formPDF.SetField("ChkVV", "NO") Else formPDF.SetField("ChkVV", "SI")
                        End If
                    End If
                End If

                If Not IsDBNull(fila.Item("Representante")) Then
                    formPDF.SetField("Representante", fila.Item("Representante"))
                    ' The representative's tax id is written only when a representative name
                    ' exists.
                    If Not IsDBNull(fila.Item("Representante_CIF")) Then formPDF.SetField("DNIRepre", fila.Item("Representante_CIF"))
                End If

                If Not IsDBNull(fila.Item("ClaseTrabajo")) Then
                    formPDF.SetField("TipoIntervencion", fila.Item("ClaseTrabajo"))
                End If

                ' lugar is reused as a scratch string. The address parts are appended only when
                ' present, so a null part drops its separator too; for example, Via C/, Direccion
                ' Mayor and Numero 5 give "C/ Mayor, 5".
                lugar = ""
                If Not IsDBNull(fila.Item("CnewVia")) Then lugar = lugar & fila.Item("CnewVia")
                If Not IsDBNull(fila.Item("CnewDireccion")) Then lugar = lugar & " " & fila.Item("CnewDireccion")
                If Not IsDBNull(fila.Item("CnewNumero")) Then lugar = lugar & ", " & fila.Item("CnewNumero")
                formPDF.SetField("Emplazamiento", lugar)
                If Not IsDBNull(fila.Item("CodPos")) Then formPDF.SetField("EmplazamientoCP", fila.Item("CodPos"))
                ' Builds "Municipio (Provincia)". When only the province is present, the result
                ' starts with a space followed by the parenthesised province.
                lugar = ""
                If Not IsDBNull(fila.Item("Municipio")) Then lugar = lugar & fila.Item("Municipio")
                If Not IsDBNull(fila.Item("Provincia")) Then lugar = lugar & " (" & fila.Item("Provincia") & ")"
                formPDF.SetField("EmplazamientoMunicipio", lugar)

                If Not IsDBNull(fila.Item("Superficie")) Then formPDF.SetField("Sup", fila.Item("Superficie"))
                If Not IsDBNull(fila.Item("Volumen")) Then formPDF.SetField("Vol", fila.Item("Volumen"))

                If Not IsDBNull(fila.Item("Presupuesto")) Then
                    ' The Format pattern groups thousands and keeps two decimals, using the
                    ' current culture's separators, then appends the euro sign.
                    lugar = Format(fila.Item("Presupuesto"), "##,##0.00 €")
                    formPDF.SetField("PEM", lugar)
                End If

                ' Propietario - Agente de la propiedad  (emisor)
                If Not IsDBNull(fila.Item("C_GestionCobro")) Then
                    ' Only one of the paired boxes is ticked: ChkGestionCobroNo when the value is
                    ' 0, ChkGestionCobroSi for any other value.
                    If (fila.Item("C_GestionCobro") = 0) Then formPDF.SetField("ChkGestionCobroNo", "SI") Else formPDF.SetField("ChkGestionCobroSi", "SI")
                End If
                If Not IsDBNull(fila.Item("HonorariosPropiedad")) Then
                    formPDF.SetField("Honorarios", Format(fila.Item("HonorariosPropiedad"), "##,##0.00 €"))
                    formPDF.SetField("HonorariosIVA", Format(fila.Item("HonorariosPropiedad") * IVA, "##,##0.00 €"))
                    ' The total is computed from the unrounded fee, so the formatted total can
                    ' differ by a cent from adding the two formatted lines.
                    total = fila.Item("HonorariosPropiedad") + (fila.Item("HonorariosPropiedad") * IVA)
                    formPDF.SetField("HonorariosTotal", Format(total, "##,##0.00 €"))
                End If

                ' Datos edificatorios y estadisticos  (emisor)
                If Not IsDBNull(fila.Item("TipoIntervencionProfesional")) Then formPDF.SetField("TI", fila.Item("TipoIntervencionProfesional"))
                If Not IsDBNull(fila.Item("TipoObra")) Then formPDF.SetField("TO", fila.Item("TipoObra"))
                If Not IsDBNull(fila.Item("DestinoPrincipal")) Then formPDF.SetField("DP", fila.Item("DestinoPrincipal"))
                If Not IsDBNull(fila.Item("ClasePromotor")) Then formPDF.SetField("TP", fila.Item("ClasePromotor"))
                If Not IsDBNull(fila.Item("NEdificios")) Then formPDF.SetField("NEdificios", fila.Item("NEdificios"))
                If Not IsDBNull(fila.Item("NViviendas")) Then formPDF.SetField("NViviendas", fila.Item("NViviendas"))

                If Not IsDBNull(fila.Item("SuperTotal")) Then formPDF.SetField("SupTotal", fila.Item("SuperTotal"))
                If Not IsDBNull(fila.Item("SuperDestVivienda")) Then formPDF.SetField("SupViviendas", fila.Item("SuperDestVivienda"))
                If Not IsDBNull(fila.Item("SuperDestGaraje")) Then formPDF.SetField("SupGarajes", fila.Item("SuperDestGaraje"))
                If Not IsDBNull(fila.Item("SuperDestOtrosUsos")) Then formPDF.SetField("SupOtrosUsos", fila.Item("SuperDestOtrosUsos"))

                If Not IsDBNull(fila.Item("EdifSobreNPlantas")) Then formPDF.SetField("NPlantasSR", fila.Item("EdifSobreNPlantas"))
                If Not IsDBNull(fila.Item("EdifSobreSuperficie")) Then formPDF.SetField("SupSR", fila.Item("EdifSobreSuperficie"))
                If Not IsDBNull(fila.Item("EdifBajoNPlantas")) Then formPDF.SetField("NPlantasBR", fila.Item("EdifBajoNPlantas"))
                If Not IsDBNull(fila.Item("EdifBajoSuperficie")) Then formPDF.SetField("SupBR", fila.Item("EdifBajoSuperficie"))
                If Not IsDBNull(fila.Item("EdifSobreAltura")) Then formPDF.SetField("AlturaSR", fila.Item("EdifSobreAltura"))

                ' The side boxes (one side or more than one) are considered only when the building
                ' sits between party walls; otherwise only ChkMedianerasNo is ticked.
                If Not IsDBNull(fila.Item("EdifEntreMedianeras")) Then
                    If (fila.Item("EdifEntreMedianeras") = False) Then
                        formPDF.SetField("ChkMedianerasNo", "SI")
                    Else
                        formPDF.SetField("ChkMedianerasSi", "SI")
                        If Not IsDBNull(fila.Item("EdifEntreMasUnLado")) Then
                            If (fila.Item("EdifEntreMasUnLado") = False) Then
                                formPDF.SetField("ChkUnLado", "SI")
                            Else
                                formPDF.SetField("ChkMasUnLado", "SI")
                            End If
                        End If
                    End If
                End If

                If Not IsDBNull(fila.Item("E_EdificiosColindantes")) Then
                    If (fila.Item("E_EdificiosColindantes") = False) Then formPDF.SetField("ChkColindantesNo", "SI") Else formPDF.SetField("ChkColindantesSi", "SI")
                End If

                ' Only the exact strings Venta, Alquiler and Autouso tick a box; any other value
                ' leaves all three blank.
                If Not IsDBNull(fila.Item("UsoEdificio")) Then
                    Select Case fila.Item("UsoEdificio")
                        Case "Venta"
                            formPDF.SetField("ChkVenta", "SI")
                        Case "Alquiler"
                            formPDF.SetField("ChkAlquiler", "SI")
                        Case "Autouso"
                            formPDF.SetField("ChkAutouso", "SI")
                    End Select
                End If

                ' Calidad , tecnica y prevención
                If Not IsDBNull(fila.Item("EstudioGeotecnico")) Then
                    If (fila.Item("EstudioGeotecnico") = 0) Then formPDF.SetField("ChkGeoNo", "SI") Else formPDF.SetField("ChkGeoSi", "SI")
                End If
                If Not IsDBNull(fila.Item("ControlCalidad")) Then
                    If (fila.Item("ControlCalidad") = 0) Then formPDF.SetField("ChkCalidadNo", "SI") Else formPDF.SetField("ChkCalidadSi", "SI")
                End If

                ' Same exact-match rule: an unlisted control level ticks no box.
                If Not IsDBNull(fila.Item("NivelControl")) Then
                    Select Case fila.Item("NivelControl")
                        Case "Reducido"
                            formPDF.SetField("ChkReducido", "SI")
                        Case "Normal"
                            formPDF.SetField("ChkNormal", "SI")
                        Case "Alto"
                            formPDF.SetField("ChkAlto", "SI")
                    End Select
                End If

                If Not IsDBNull(fila.Item("ECodigoBarras")) Then
                    If Not IsDBNull(fila.Item("ECodigoBarras")) Then
                        formPDF.SetField("HojaEstadistica", fila.Item("ECodigoBarras"))
                    End If
                End If

                If Not IsDBNull(fila.Item("Observaciones")) Then
                    formPDF.SetField("Observaciones", fila.Item("Observaciones"))
                End If

                ' Datos del convenio (emisor)
                Dim fechaact As Date = System.DateTime.Now

                ' The signing date fields are written inside the row loop, so they stay empty when
                ' the first query returns no rows.
                formPDF.SetField("Provincia", G_ProvinciaColegio)
                ' Mid takes characters 1–2 and 7–10 of the date's string form. This yields day and
                ' year only when the current culture's short date format puts a two-digit day
                ' first and the four-digit year at position 7.
                formPDF.SetField("Dia", Mid(fechaact, 1, 2))
                ' The month is written as its full name in the current culture, in upper case.
                formPDF.SetField("Mes", UCase(Format(fechaact, "MMMM")))
                formPDF.SetField("Anio", Mid(fechaact, 7, 4))

            Next

            ' The DataTable is replaced rather than cleared, so the owner rows do not mix with the
            ' contract columns.
            tabla = Nothing
            tabla = New DataTable
            tabla.TableName = "tablalectura"

            ' Owners are linked to the contract through CONTRATADOPOR; the query has no ORDER BY,
            ' so which owner comes first depends on the order the server returns.
            parametro = "SELECT Propietarios.* FROM PROPIETARIOS, CONTRATADOPOR WHERE CODPROPIETARIO= CporPROPIETARIO AND  CPorContrato=" & codigo
            comando = New SqlClient.SqlCommand(parametro, cn)
            tabla.Load(comando.ExecuteReader())

            i = 1
            For Each fila In tabla.Rows
                ' Only the first owner row fills the form; the counter still advances, so any
                ' later owners are read and ignored.
                If (i = 1) Then
                    If Not IsDBNull(fila.Item("Nombre")) Then formPDF.SetField("Nombre", fila.Item("Nombre"))
                    If Not IsDBNull(fila.Item("Cif")) Then formPDF.SetField("NIF", fila.Item("Cif"))
                    If Not IsDBNull(fila.Item("Direccion")) Then formPDF.SetField("Direccion", fila.Item("Direccion"))
                    If Not IsDBNull(fila.Item("CP")) Then formPDF.SetField("CP", fila.Item("CP"))
                    lugar = ""
                    If Not IsDBNull(fila.Item("municipio")) Then lugar = lugar & fila.Item("municipio")
                    If Not IsDBNull(fila.Item("Provincia")) Then lugar = lugar & " (" & fila.Item("Provincia") & ")"
                    formPDF.SetField("Municipio", lugar)
                End If
                i = i + 1
            Next

            tabla = Nothing
            tabla = New DataTable
            tabla.TableName = "tablalectura"

            'Selecciona los colegiados y los datos del contrato
            parametro = "SELECT contratos.C_GestionCobro, contratoscolegiados.Porcentage, colegiados.Nombre, colegiados.DNI, colegiados.Provincia, colegiados.Sociedad, colegiados.musaatPlus, colegiados.CColegiadoOficial FROM CONTRATOS,CONTRATOSCOLEGIADOS,COLEGIADOS WHERE NContrato=" & codigo & " AND NContrato= CNContrato AND  CCColegiado= CColegiado"
            ' Returns one row per member on the contract, carrying the contract's C_GestionCobro
            ' and each member's percentage and insurance tier.
            comando = New SqlClient.SqlCommand(parametro, cn)
            tabla.Load(comando.ExecuteReader())

            ' i numbers the technician slots 1 to 3 and advances only for rows that are not
            ' companies, so companies do not use up a slot.
            i = 1
            For Each fila In tabla.Rows
                If Not IsDBNull(fila.Item("Sociedad")) Then
                    ' A company row fills the single company block; if several companies appear,
                    ' the last one overwrites the earlier ones. Rows with a null Sociedad are
                    ' skipped entirely.
                    If fila.Item("Sociedad") Then
                        formPDF.SetField("RazonSocial", fila.Item("Nombre"))
                        formPDF.SetField("NColegial", fila.Item("CColegiadoOficial"))
                        formPDF.SetField("CIF", fila.Item("DNI"))
                    Else
                        ' Technicians beyond the third are counted but not printed, because the
                        ' template suffixes field names only with 1, 2 and 3.
                        If (i <= 3) Then
                            formPDF.SetField("Tecnico" & i, fila.Item("Nombre"))
                            formPDF.SetField("NC" & i, fila.Item("CColegiadoOficial"))
                            formPDF.SetField("DNI" & i, fila.Item("DNI"))
                            formPDF.SetField("Porcentaje" & i, fila.Item("Porcentage"))
                            ' The tier boxes are shared rather than per slot, so each of the first
                            ' three technicians can tick one, and together they may tick several.
                            If Not IsDBNull(fila.Item("musaatPlus")) Then
                                Select Case (fila.Item("musaatPlus"))
                                    Case "Básica"
                                        formPDF.SetField("ChkBasica", "SI")
                                    Case "Media"
                                        formPDF.SetField("ChkMedia", "SI")
                                    Case "Especial"
                                        formPDF.SetField("ChkEspecial", "SI")
                                    Case "Externo"
                                        formPDF.SetField("ChkExterno", "SI")
                                End Select
                            End If
                        End If
                        i = i + 1
                    End If
                End If
            Next

            ' Flattening has to be set before Close, because the stamper applies it while writing;
            ' the fields then become fixed page content.
            ficheroPDF.FormFlattening = True
            ' Closing the stamper writes the finished PDF into salida. This must happen before the
            ' file is opened, or the viewer could see an incomplete document.
            ficheroPDF.Close()
            ' Opens the temporary file with whatever application the shell associates with PDF.
            Process.Start(nombreFichero)
        Catch ex As Exception
            ' Errors from the template, the queries or the file are only shown to the user; the
            ' caller receives no indication that the document failed.
            MessageBox.Show("no funciona: " + ex.Message)
        Finally
            ' Runs on success and on failure, releasing the output stream and the template reader.
            ' Without it, a failed run could leave the temporary file locked.
            If salida IsNot Nothing Then salida.Close()
            If lector IsNot Nothing Then lector.Close()
        End Try


    End Sub


End Module

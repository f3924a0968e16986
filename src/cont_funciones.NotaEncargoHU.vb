' Fills one of two PDF form templates with a contract's data, saves the result to a given path and
' opens it. imprimirNotaEncargoHU picks the template from vEncargo and stamps a copy to the
' destination with iTextSharp. Three queries over the shared connection cn then feed the form
' fields in order: the contract joined with its statistics row, the contract's owners, and the
' contract's colegiados. The statistics block is filled only for the encargo template, and the
' municipiot2 field only for the other one. An error inside the filling stage is logged and shown,
' but the stamper is still flattened and closed, so a partly filled file is written and opened
' anyway.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO

Partial Module cont_funciones

    '-----------------------------------------------------------------------------
    Public Sub imprimirNotaEncargoHU(ByVal ncontrato As Long, ByVal vEncargo As Boolean, ByVal ficheroDestino As String)

        ' nombreFicheroNota is the output path, copied from ficheroDestino; nombreFichero is the
        ' template that is read.
        Dim nombreFicheroNota As String
        Dim nombreFichero As String

        ' True selects the encargo template, which also gets the statistics block further down;
        ' False selects the Ayuntamiento template, which gets the extra municipiot2 field.
        If vEncargo = True Then
            nombreFichero = G_PathReportsNET & "NotaEncargo.pdf"
        Else
            nombreFichero = G_PathReportsNET & "NotaEncargo_Ayto.pdf"
        End If

        nombreFicheroNota = ficheroDestino

        ' The reader and stamper are created outside the Try, so a missing template or a
        ' destination that cannot be created raises straight to the caller, with nothing logged
        ' and no file opened.
        Dim reader As iTextSharp.text.pdf.PdfReader
        reader = New iTextSharp.text.pdf.PdfReader(nombreFichero)
        Dim stamper As iTextSharp.text.pdf.PdfStamper
        ' FileMode.Create overwrites any existing file at the destination; the stream is released
        ' when stamper.Close runs near the end of the sub.
        stamper = New iTextSharp.text.pdf.PdfStamper(reader, New System.IO.FileStream(nombreFicheroNota, IO.FileMode.Create))
        Dim form As iTextSharp.text.pdf.AcroFields
        ' Every value below is written through this AcroFields instance by field name, so the
        ' names used here must match those defined in the template.
        form = stamper.AcroFields
        Dim texto As String
        Dim sql As String

        Try

            ' Inner join of the contract with its statistics row on ncontrato = encontrato, so a
            ' contract with no statistics row yields no rows and nothing in the loop below is
            ' filled, print date included. cn must already be open for ExecuteReader to run.
            sql = "select * from contratos, estadistica where ncontrato=@ncontrato and ncontrato=encontrato"
            Dim cmd As SqlCommand = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@ncontrato", ncontrato)

            Dim miTabla As DataTable
            miTabla = New DataTable
            miTabla.TableName = "tablalectura"
            miTabla.Load(cmd.ExecuteReader)

            Dim miRegistro As DataRow

            ' Normally one row; if the join returns more, each later row overwrites what the
            ' earlier one set, while a null column in a later row leaves the earlier value in
            ' place.
            For Each miRegistro In miTabla.Rows
                ' Each field is written only when its column is non-null, so a null leaves
                ' whatever the template holds for that field.
                If Not IsDBNull(miRegistro("CodExpediente")) Then
                    form.SetField("nexpediente", miRegistro("CodExpediente"))
                End If
                If Not IsDBNull(miRegistro("FechaContrato")) Then
                    texto = form.SetField("fentrada", miRegistro("FechaContrato"))
                End If
                If Not IsDBNull(miRegistro("FechaVisado")) Then
                    texto = form.SetField("fredap", miRegistro("FechaVisado"))
                End If
                If Not IsDBNull(miRegistro("Representante")) Then
                    form.SetField("nombrere", miRegistro("Representante"))
                    ' The CIF is only written when a representative name exists. A null CIF
                    ' alongside a name leaves the field blank.
                    If Not IsDBNull(miRegistro("Representante_CIF")) Then
                        form.SetField("nifre", miRegistro("Representante_CIF"))
                    End If
                End If
                If Not IsDBNull(miRegistro("ClaseTrabajo")) Then
                    form.SetField("trabajo", miRegistro("ClaseTrabajo"))
                End If
                If Not IsDBNull(miRegistro("Presupuesto")) Then
                    ' Format uses the current culture's group and decimal separators, so 1234567.5
                    ' becomes "1,234,567.50 €" under an English culture and "1.234.567,50 €" under
                    ' a Spanish one. The same text fills both pem and pemm.
                    texto = Format(miRegistro("Presupuesto"), "##,##0.00 €")
                    form.SetField("pem", texto)
                    form.SetField("pemm", texto)
                End If
                If Not IsDBNull(miRegistro("Norma")) Then
                    form.SetField("tarifa", miRegistro("Norma"))
                End If
                '----Los compongo----
                texto = ""
                ' Location text is the street type, a space, then the address. With CnewVia null
                ' and an address of "Mayor", texto is " Mayor" with a leading space; with both
                ' null the field is still set, to an empty string.
                If Not IsDBNull(miRegistro("CnewVia")) Then
                    texto = texto & miRegistro("CnewVia")
                End If

                If Not IsDBNull(miRegistro("CnewDireccion")) Then
                    texto = texto & " " & miRegistro("CnewDireccion")
                End If
                form.SetField("emplazamiento", texto)

                If Not IsDBNull(miRegistro("CnewNumero")) Then
                    form.SetField("emplanum", miRegistro("CnewNumero"))
                End If
                If Not IsDBNull(miRegistro("CodPos")) Then
                    form.SetField("cpt", miRegistro("CodPos"))
                End If
                If Not IsDBNull(miRegistro("Municipio")) Then
                    form.SetField("municipiot", miRegistro("Municipio"))
                    'Para la nota del Ayuntamiento rellenamos también este campo
                    If vEncargo = False Then
                        form.SetField("municipiot2", miRegistro("Municipio"))
                    End If

                End If

                If Not IsDBNull(miRegistro("Provincia")) Then
                    form.SetField("provinciat", miRegistro("Provincia"))
                End If
                If Not IsDBNull(miRegistro("AutorArquitecto")) Then
                    form.SetField("autor", miRegistro("AutorArquitecto"))
                End If
                If Not IsDBNull(miRegistro("RefAutor")) Then
                    form.SetField("titulacion", miRegistro("RefAutor"))
                End If
                If Not IsDBNull(miRegistro("Superficie")) Then
                    form.SetField("superficie", miRegistro("Superficie"))
                End If
                If Not IsDBNull(miRegistro("Volumen")) Then
                    form.SetField("volumen", miRegistro("Volumen"))
                End If
                If Not IsDBNull(miRegistro("C_GestionCobro")) Then
                    ' With Option Strict Off the column is compared to False by late-bound
                    ' conversion. The template has separate yes and no fields, and a non-null
                    ' value marks exactly one of them with "Sí".
                    If miRegistro("C_GestionCobro") = False Then
                        form.SetField("gcobrono", "Sí")
                    Else
                        form.SetField("gcobrosi", "Sí")
                    End If
                End If
                If Not IsDBNull(miRegistro("CHonorarios1Plazo")) Then
                    form.SetField("1plazo", miRegistro("CHonorarios1Plazo"))
                End If
                If Not IsDBNull(miRegistro("Pagacliente")) Then
                    ' Unlike the paired fields above, pagacliente is a single field that receives
                    ' "Sí" or "No".
                    If CBool(miRegistro("Pagacliente")) Then
                        form.SetField("pagacliente", "Sí")
                    Else
                        form.SetField("pagacliente", "No")
                    End If
                End If

                '===============================================
                texto = ""
                ' Statistics block, filled only for the encargo template; pemm is set again here
                ' to the same text it already received above.
                If vEncargo Then
                    If Not IsDBNull(miRegistro("Presupuesto")) Then
                        texto = Format(miRegistro("Presupuesto"), "##,##0.00 €")
                        form.SetField("pemm", texto)
                    End If

                    If Not IsDBNull(miRegistro("ECodigoBarras")) Then
                        form.SetField("estadistica", miRegistro("ECodigoBarras"))
                    End If
                    If Not IsDBNull(miRegistro("TipoIntervencionProfesional")) Then
                        form.SetField("TIP", miRegistro("TipoIntervencionProfesional"))
                    End If
                    If Not IsDBNull(miRegistro("TipoObra")) Then
                        form.SetField("TO", miRegistro("TipoObra"))
                    End If

                    If Not IsDBNull(miRegistro("DestinoPrincipal")) Then
                        form.SetField("DP", miRegistro("DestinoPrincipal"))
                    End If
                    If Not IsDBNull(miRegistro("ClasePromotor")) Then
                        form.SetField("CP", miRegistro("ClasePromotor"))
                    End If

                    If Not IsDBNull(miRegistro("NEdificios")) Then
                        form.SetField("ne", miRegistro("NEdificios"))
                    End If

                    If Not IsDBNull(miRegistro("NViviendas")) Then
                        form.SetField("nv", miRegistro("NViviendas"))
                    End If

                    If Not IsDBNull(miRegistro("SuperTotal")) Then
                        form.SetField("supt", miRegistro("SuperTotal"))
                    End If

                    If Not IsDBNull(miRegistro("SuperDestVivienda")) Then
                        form.SetField("supv", miRegistro("SuperDestVivienda"))
                    End If

                    If Not IsDBNull(miRegistro("SuperDestGaraje")) Then
                        form.SetField("supg", miRegistro("SuperDestGaraje"))
                    End If

                    If Not IsDBNull(miRegistro("SuperDestOtrosUsos")) Then
                        form.SetField("supo", miRegistro("SuperDestOtrosUsos"))
                    End If

                    If Not IsDBNull(miRegistro("EdifSobreNPlantas")) Then
                        form.SetField("sobren", miRegistro("EdifSobreNPlantas"))
                    End If

                    If Not IsDBNull(miRegistro("EdifSobreSuperficie")) Then
                        form.SetField("sobres", miRegistro("EdifSobreSuperficie"))
                    End If

                    If Not IsDBNull(miRegistro("EdifBajoNPlantas")) Then
                        form.SetField("bajon", miRegistro("EdifBajoNPlantas"))
                    End If

                    If Not IsDBNull(miRegistro("EdifBajoSuperficie")) Then
                        form.SetField("bajos", miRegistro("EdifBajoSuperficie"))
                    End If

                    If Not IsDBNull(miRegistro("EdifSobreAltura")) Then
                        form.SetField("altura", miRegistro("EdifSobreAltura"))
                    End If

                    If Not IsDBNull(miRegistro("EdifEntreMedianeras")) Then
                        ' False marks medn; True marks meds and only then reads EdifEntreMasUnLado
                        ' to mark unlado or maslados, so a null there marks neither side option.
                        If miRegistro("EdifEntreMedianeras") = False Then
                            form.SetField("medn", "Sí")
                        Else
                            form.SetField("meds", "Sí")
                            If Not IsDBNull(miRegistro("EdifEntreMasUnLado")) Then
                                If miRegistro("EdifEntreMasUnLado") = False Then
                                    form.SetField("unlado", "Sí")
                                Else
                                    form.SetField("maslados", "Sí")
                                End If
                            End If
                        End If
                    End If
                    If Not IsDBNull(miRegistro("E_EdificiosColindantes")) Then
                        If miRegistro("E_EdificiosColindantes") = False Then
                            form.SetField("colinno", "Sí")
                        Else
                            form.SetField("colinsi", "Sí")
                        End If
                    End If

                    If Not IsDBNull(miRegistro("EstudioGeotecnico")) Then
                        ' Numeric flags: 0 marks the no field and any other value the yes field,
                        ' as in ControlCalidad below.
                        If miRegistro("EstudioGeotecnico") = 0 Then
                            form.SetField("geono", "Sí")
                        Else
                            form.SetField("geosi", "Sí")
                        End If
                    End If
                    If Not IsDBNull(miRegistro("ControlCalidad")) Then
                        If miRegistro("ControlCalidad") = 0 Then
                            form.SetField("calidadno", "Sí")
                        Else
                            form.SetField("calidadsi", "Sí")
                        End If
                    End If
                    If Not IsDBNull(miRegistro("NivelControl")) Then
                        ' Only the exact strings Reducido, Normal and Alto mark a field; any other
                        ' value leaves all three unmarked. UsoEdificio below works the same way
                        ' with its three values.
                        Select Case miRegistro("NivelControl")
                            Case = "Reducido"
                                form.SetField("reducido", "Sí")
                            Case = "Normal"
                                form.SetField("normal", "Sí")
                            Case = "Alto"
                                form.SetField("alto", "Sí")
                        End Select
                    End If
                    If Not IsDBNull(miRegistro("UsoEdificio")) Then
                        Select Case miRegistro("UsoEdificio")
                            Case = "Venta"
                                form.SetField("usoventa", "Sí")
                            Case = "Alquiler"
                                form.SetField("usoalquiler", "Sí")
                            Case = "Autouso"
                                form.SetField("usoautouso", "Sí")
                        End Select
                    End If

                End If
                '===============================================
                If Not IsDBNull(miRegistro("HonorariosPropiedad")) Then
                    ' From here on, fields are filled again for both templates.
                    form.SetField("honorarios", miRegistro("HonorariosPropiedad"))
                End If
                If Not IsDBNull(miRegistro("Cvctp")) Then
                    ' These three flags each share one field, written "No" for 0 and "Sí" for any
                    ' other value.
                    If miRegistro("Cvctp") = 0 Then
                        form.SetField("vctp", "No")
                    Else
                        form.SetField("vctp", "Sí")
                    End If
                End If
                If Not IsDBNull(miRegistro("cchkRedap")) Then
                    If miRegistro("cchkRedap") = 0 Then
                        form.SetField("redap", "No")
                    Else
                        form.SetField("redap", "Sí")
                    End If
                End If
                If Not IsDBNull(miRegistro("Cctp")) Then
                    If miRegistro("Cctp") = 0 Then
                        form.SetField("ctp", "No")
                    Else
                        form.SetField("ctp", "Sí")
                    End If
                End If

                'Incluyo la fecha de impresión

                Dim fecha As Date = Date.Now

                ' The print-date fields are set inside the row loop, so they stay empty when the
                ' contract query returns no rows.
                form.SetField("provinciacolegio", G_ProvinciaColegio)
                ' Mid works on the date converted to text in the current culture. Under a
                ' dd/MM/yyyy short-date pattern, characters 1–2 are the day and 7–10 the year; a
                ' different pattern puts other characters into F02 and F04.
                form.SetField("F02", Mid(fecha, 1, 2))
                ' Full month name in the current culture, upper-cased.
                form.SetField("F03", UCase(Format(fecha, "MMMM")))
                form.SetField("F04", Mid(fecha, 7, 4))


            Next

            miTabla = Nothing
            miTabla = New DataTable
            miTabla.TableName = "tablalectura"
            ' Owners linked to the contract through CONTRATADOPOR; the table is rebuilt so no
            ' contract rows carry over.
            sql = "SELECT Propietarios.* FROM PROPIETARIOS, CONTRATADOPOR WHERE CODPROPIETARIO= CporPROPIETARIO AND  CPorContrato=@ncontrato"

            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@ncontrato", ncontrato)
            miTabla.Load(cmd.ExecuteReader)

            ' Every owner writes the same fields, so with several owners the last row's values
            ' show, and a column null in that last row keeps the value from an earlier owner.
            For Each miRegistro In miTabla.Rows
                If Not IsDBNull(miRegistro("Nombre")) Then
                    form.SetField("nombrep", miRegistro("Nombre"))
                End If
                If Not IsDBNull(miRegistro("Cif")) Then
                    form.SetField("nifp", miRegistro("Cif"))
                End If
                If Not IsDBNull(miRegistro("Direccion")) Then
                    form.SetField("domiciliop", miRegistro("Direccion"))
                End If
                If Not IsDBNull(miRegistro("CP")) Then
                    form.SetField("cpp", miRegistro("CP"))
                End If
                If Not IsDBNull(miRegistro("municipio")) Then
                    form.SetField("municipiop", miRegistro("municipio"))
                End If
                If Not IsDBNull(miRegistro("Provincia")) Then
                    form.SetField("provinciap", miRegistro("Provincia"))
                End If
            Next

            miTabla = Nothing
            miTabla = New DataTable
            miTabla.TableName = "tablalectura"
            ' Each row is a colegiado on the contract, with name, DNI, official number and
            ' musaatPlus joined from COLEGIADOS. A row may also point to further colegiados in
            ' cColegiado1 to cColegiado5, with their percentages in cPorcentaje1 to cPorcentaje5.
            sql = "SELECT contratoscolegiados.*, colegiados.Nombre, colegiados.DNI, colegiados.CColegiadoOficial, colegiados.musaatPlus FROM CONTRATOSCOLEGIADOS,COLEGIADOS WHERE CNContrato=@ncontrato AND  CCColegiado= CColegiado"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@ncontrato", ncontrato)

            miTabla.Load(cmd.ExecuteReader)

            ' Parallel slot arrays indexed 0 to 12; slot i holds one person printed on the form,
            ' and only slots 0 to 2 are ever written to it.
            Dim sSociedad(12) As String
            Dim sNSociedad(12) As String
            Dim sNifSociedad(12) As String
            Dim sColegiados(12) As String
            Dim sNColegiados(12) As String
            Dim sNif(12) As String
            Dim sPorcent(12) As String
            Dim sMusaat(12) As String

            ' i is the next free slot and only moves forward: each row without members, and each
            ' member found, takes one slot.
            Dim i As Integer = 0
            Dim sqlColegiados As String
            Dim cmdColegiados As SqlCommand
            Dim miTablaColegiados As New DataTable
            ' Stays True while no member of the current row has been found; it decides whether the
            ' row itself used up a slot.
            Dim vPrimerColegiado As Boolean

            For Each miRegistro In miTabla.Rows
                ' A new row is read only while one of the first three slots is free; a row
                ' starting at slot 2 with several members can still push i beyond 2, and those
                ' extra slots are filled but never printed.
                If i <= 2 Then

                    ' The row's own data goes into slot i first. If the row has members, the first
                    ' member overwrites this slot, and any column null for that member keeps the
                    ' row's own value.
                    If Not IsDBNull(miRegistro("Nombre")) Then
                        sColegiados(i) = miRegistro("Nombre")
                    End If
                    If Not IsDBNull(miRegistro("Porcentage")) Then
                        sPorcent(i) = miRegistro("Porcentage")
                    End If
                    If Not IsDBNull(miRegistro("CColegiadoOficial")) Then
                        sNColegiados(i) = miRegistro("CColegiadoOficial")
                    End If
                    If Not IsDBNull(miRegistro("DNI")) Then
                        sNif(i) = miRegistro("DNI")
                    End If
                    If Not IsDBNull(miRegistro("musaatplus")) Then
                        sMusaat(i) = miRegistro("musaatplus")
                    End If

                    vPrimerColegiado = True
                    ' Checks cColegiado1 to cColegiado5 in order; each non-null one is looked up
                    ' in COLEGIADOS by itself.
                    For index As Integer = 1 To 5
                        If Not IsDBNull(miRegistro("cColegiado" & index)) Then
                            sqlColegiados = "SELECT nombre, ccolegiadooficial, dni from colegiados where ccolegiado=@ccolegiado"
                            cmdColegiados = New SqlCommand(sqlColegiados, cn)
                            cmdColegiados.Parameters.AddWithValue("@ccolegiado", miRegistro("cColegiado" & index))
                            ' A fresh table per lookup, so rows from the previous member are not
                            ' read again.
                            miTablaColegiados = New DataTable
                            miTablaColegiados.Load(cmdColegiados.ExecuteReader)
                            miTablaColegiados.TableName = "TABLALECTURATEMP"

                            Dim miRegistroC As DataRow
                            ' Each member row found takes the current slot with its own name,
                            ' official number and DNI, the row's percentage for that position when
                            ' non-null, and the row's musaatplus. The row's own name, number and
                            ' DNI go into the sociedad arrays of the same slot, so each member is
                            ' printed alongside the row it came from.
                            For Each miRegistroC In miTablaColegiados.Rows
                                If Not IsDBNull(miRegistroC("Nombre")) Then
                                    sColegiados(i) = miRegistroC("Nombre")
                                End If
                                If Not IsDBNull(miRegistro("cPorcentaje" & index)) Then
                                    sPorcent(i) = miRegistro("cPorcentaje" & index)
                                End If
                                If Not IsDBNull(miRegistroC("CColegiadoOficial")) Then
                                    sNColegiados(i) = miRegistroC("CColegiadoOficial")
                                End If
                                If Not IsDBNull(miRegistroC("DNI")) Then
                                    sNif(i) = miRegistroC("DNI")
                                End If
                                If Not IsDBNull(miRegistro("musaatplus")) Then
                                    sMusaat(i) = miRegistro("musaatplus")
                                End If

                                If Not IsDBNull(miRegistro("Nombre")) Then
                                    sSociedad(i) = miRegistro("Nombre")
                                End If
                                If Not IsDBNull(miRegistro("CColegiadoOficial")) Then
                                    sNSociedad(i) = miRegistro("CColegiadoOficial")
                                End If
                                If Not IsDBNull(miRegistro("DNI")) Then
                                    sNifSociedad(i) = miRegistro("DNI")
                                End If
                                ' Example: a first row with cColegiado1 and cColegiado2 set fills
                                ' slots 0 and 1, both showing that row in soc1 and soc2, leaving i
                                ' at 2. A second row with no members fills slot 2 and moves i to
                                ' 3, so a third row is skipped.
                                i = i + 1
                                vPrimerColegiado = False
                            Next

                        End If
                    Next

                    ' A row with no member found keeps its own data in slot i and advances one
                    ' slot; its sociedad arrays stay empty. When members were found, i already
                    ' moved once per member.
                    If vPrimerColegiado = True Then
                        i = i + 1
                    End If
                End If
            Next


            ' i is reused as the form index: slot 0 goes to col1, por1, ncol1 and the rest, slot 2
            ' to the fields ending in 3. Slots never filled pass Nothing.
            For i = 0 To 2
                form.SetField("col" & (i + 1), sColegiados(i))

                form.SetField("por" & (i + 1), sPorcent(i))
                form.SetField("ncol" & (i + 1), sNColegiados(i))

                form.SetField("nifcol" & (i + 1), sNif(i))
                form.SetField("compania" & (i + 1), sMusaat(i))

                form.SetField("soc" & (i + 1), sSociedad(i))
                form.SetField("nsoc" & (i + 1), sNSociedad(i))
                form.SetField("nifsoc" & (i + 1), sNifSociedad(i))

            Next

        Catch ex As Exception
            ' Logs under "Incidencia-151" and shows the message, then carries on, so whatever was
            ' set before the exception stays in the form.
            AlmacenarERROR("Incidencia-151", ex.Message, "FContratos", False)
            MessageBox.Show("no funciona: " & ex.Message)
        End Try

        ' Flattening turns the filled fields into fixed page content, so the saved PDF no longer
        ' works as an editable form. Close writes the output file and has to run before the file
        ' is opened below.
        stamper.FormFlattening = True
        stamper.Close()


        Try
            ' Opens the finished file through Process.Start; a failure here is only logged, with
            ' no message shown.
            Process.Start(ficheroDestino)
        Catch ex As Exception
            AlmacenarERROR("Incidencia-151", ex.Message, "FContratos", False)

        End Try

    End Sub

End Module

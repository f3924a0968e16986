' Fills a PDF form template with one contract's data from SQL Server and opens the result.
' imprimirNotaEncargoAB only shows a message box. imprimirNotaEncargoAL opens the template with
' PdfReader and stamps a copy into a new temporary file through PdfStamper. It then runs three
' queries in turn on the shared connection cn (contract with statistics, owners, technicians) and
' writes each result into AcroFields by field name. Finally it flattens the form, closes the
' stamper and opens the file with the system's default viewer.
Imports System.IO
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Data.SqlClient

Partial Module cont_funciones
    ''' <summary>
    ''' Shows a fixed message for any contract number and writes no document.
    ''' </summary>
    Public Sub imprimirNotaEncargoAB(ncontrato As Long)
        MsgBox("PENDIENTE")
    End Sub
    Public Sub imprimirNotaEncargoAL(ByVal ncontrato As Long)
        ' Declared outside the Try so that the Catch block can pass the reader and the output
        ' stream to CerrarSello.
        Dim pdfReadera As PdfReader = Nothing
        Dim fsDestino As FileStream = Nothing
        Try
            Dim strNombreTemporal As String
            Dim AcroFields As AcroFields
            Dim stamper As PdfStamper
            Dim templateRoute As String
            Dim sSQL, sAux As String
            Dim tabla As DataTable
            Dim i As Integer
            Dim row As DataRow

            ' The template path is plain concatenation, so G_PathReportsNET must already end with
            ' a directory separator.
            templateRoute = G_PathReportsNET & "NotaEncargo.pdf"
            ' The same temporary name is used as the stamper's output path and as the file opened
            ' at the end.
            strNombreTemporal = NuevoFicheroTemporal("pdf")
            Dim rutadest As String
            rutadest = strNombreTemporal

            pdfReadera = New PdfReader(templateRoute)
            fsDestino = New FileStream(rutadest, FileMode.Create)
            ' The stamper copies the template's pages into fsDestino, and every SetField call
            ' below edits this copy, not the template.
            stamper = New PdfStamper(pdfReadera, fsDestino)
            AcroFields = stamper.AcroFields
            Dim fecha As Date
            ' DATOS DE OBRA
            sSQL = "select * from contratos, estadistica where ncontrato=" & ncontrato & " and ncontrato=encontrato"
            ' Joins contratos to estadistica on ncontrato=encontrato. The contract number is a
            ' Long, so only digits enter the SQL text. If no row matches, the loop never runs and
            ' the form keeps the template's blank fields.
            Dim command = New SqlCommand(sSQL, cn)
            tabla = New DataTable
            tabla.TableName = "tablalectura"

            tabla.Load(command.ExecuteReader())

            ' One row is expected. If there were several, each later row would overwrite the
            ' fields set by the row before it.
            For Each row In tabla.Rows
                If Not IsDBNull(row("Representante")) Then
                    AcroFields.SetField("Representante", row("Representante"))
                    ' The representative's CIF is written only when a representative name is
                    ' present.
                    If Not IsDBNull(row("Representante_CIF")) Then AcroFields.SetField("DNIrepre", row("Representante_CIF"))
                End If
                If Not IsDBNull(row("ClaseTrabajo")) Then AcroFields.SetField("TipoIntervencion", row("ClaseTrabajo"))
                If Not IsDBNull(row("Presupuesto")) Then
                    ' The group and decimal separators come from the current culture, so the same
                    ' amount can print as 1,234.50 € or 1.234,50 €.
                    sAux = Format(row("Presupuesto"), "##,##0.00 €")
                    AcroFields.SetField("PEM", sAux)
                End If

                ' Reset per row so the address does not accumulate. With CnewVia null, the text
                ' starts with a space.
                sAux = ""
                If Not IsDBNull(row("CnewVia")) Then sAux = sAux & row("CnewVia")
                If Not IsDBNull(row("CnewDireccion")) Then sAux = sAux & " " & row("CnewDireccion")
                AcroFields.SetField("Emplazamiento", sAux)

                If Not IsDBNull(row("CnewNumero")) Then AcroFields.SetField("EmplazamientoNum", row("CnewNumero"))
                If Not IsDBNull(row("CodPos")) Then AcroFields.SetField("EmplazamientoCP", row("CodPos"))
                If Not IsDBNull(row("Municipio")) Then AcroFields.SetField("EmplazamientoMunicipio", row("Municipio"))

                If Not IsDBNull(row("AutorArquitecto")) Then AcroFields.SetField("Autor", row("AutorArquitecto"))
                If Not IsDBNull(row("Superficie")) Then AcroFields.SetField("Sup", row("Superficie"))
                If Not IsDBNull(row("Volumen")) Then AcroFields.SetField("Vol", row("Volumen"))

                If Not IsDBNull(row("ECodigoBarras")) Then AcroFields.SetField("HojaEstadistica", row("ECodigoBarras"))

                If Not IsDBNull(row("TipoIntervencionProfesional")) Then AcroFields.SetField("TI", row("TipoIntervencionProfesional"))
                If Not IsDBNull(row("TipoObra")) Then AcroFields.SetField("TO", row("TipoObra"))
                If Not IsDBNull(row("DestinoPrincipal")) Then AcroFields.SetField("DP", row("DestinoPrincipal"))
                If Not IsDBNull(row("ClasePromotor")) Then AcroFields.SetField("TP", row("ClasePromotor"))


                If Not IsDBNull(row("NEdificios")) Then AcroFields.SetField("NEdificios", row("NEdificios"))
                If Not IsDBNull(row("NViviendas")) Then AcroFields.SetField("NViviendas", row("NViviendas"))
                If Not IsDBNull(row("SuperTotal")) Then AcroFields.SetField("Total", row("SuperTotal"))
                If Not IsDBNull(row("SuperDestVivienda")) Then AcroFields.SetField("SupViviendas", row("SuperDestVivienda"))
                If Not IsDBNull(row("SuperDestGaraje")) Then AcroFields.SetField("SupGarajes", row("SuperDestGaraje"))

                If Not IsDBNull(row("SuperDestOtrosUsos")) Then AcroFields.SetField("SupOtros", row("SuperDestOtrosUsos"))
                If Not IsDBNull(row("EdifSobreNPlantas")) Then AcroFields.SetField("NPlantasSR", row("EdifSobreNPlantas"))
                If Not IsDBNull(row("EdifSobreSuperficie")) Then AcroFields.SetField("SupSR", row("EdifSobreSuperficie"))
                If Not IsDBNull(row("EdifBajoNPlantas")) Then AcroFields.SetField("NPlantasBR", row("EdifBajoNPlantas"))
                If Not IsDBNull(row("EdifBajoSuperficie")) Then AcroFields.SetField("SupBR", row("EdifBajoSuperficie"))
                If Not IsDBNull(row("EdifSobreAltura")) Then AcroFields.SetField("AlturaSR", row("EdifSobreAltura"))
                ' Marks exactly one of the two party-wall boxes. The one-side/more-sides box is
                ' considered only when the building is between party walls.
                If Not IsDBNull(row("EdifEntreMedianeras")) Then
                    If row("EdifEntreMedianeras") = False Then
                        AcroFields.SetField("ChkMedianerasNo", "SI")
                    Else
                        AcroFields.SetField("ChkMedianerasSi", "SI")
                        If Not IsDBNull(row("EdifEntreMasUnLado")) Then
                            If row("EdifEntreMasUnLado") = False Then
                                AcroFields.SetField("ChkUnLado", "SI")
                            Else
                                AcroFields.SetField("ChkMasUnLado", "SI")
                            End If
                        End If
                    End If
                End If

                ' Unlike the paired checkboxes, this flag writes "NO" or "SI" into a single field.
                If Not IsDBNull(row("E_EdificiosColindantes")) Then
                    If row("E_EdificiosColindantes") = False Then
                        AcroFields.SetField("ChkColindantes", "NO")
                    Else
                        AcroFields.SetField("ChkColindantes", "SI")
                    End If
                End If

                If Not IsDBNull(row("EstudioGeotecnico")) Then
                    ' A value of 0 marks the "no" box, and any other non-null value marks the
                    ' "yes" box.
                    If row("EstudioGeotecnico") = 0 Then
                        AcroFields.SetField("ChkGeoNo", "SI")
                    Else
                        AcroFields.SetField("ChkGeoSi", "SI")
                    End If
                End If
                If Not IsDBNull(row("NivelControl")) Then
                    ' Only these three exact strings mark a box. Any other value leaves all three
                    ' unset.
                    Select Case row("NivelControl")
                        Case "Reducido"
                            AcroFields.SetField("ChkReducido", "SI")
                        Case "Normal"
                            AcroFields.SetField("ChkNormal", "SI")
                        Case "Alto"
                            AcroFields.SetField("ChkAlto", "SI")
                    End Select
                End If

                If Not IsDBNull(row("EdifEntreMedianeras")) Then
                    If row("EdifEntreMedianeras") = 0 Then
                        AcroFields.SetField("ChkMedianerasNo", "SI")
                    Else
                        AcroFields.SetField("ChkMedianerasSi", "SI")
                    End If
                End If


                If Not IsDBNull(row("UsoEdificio")) Then
                    ' Same pattern as the control level: an unrecognised usage value marks no box.
                    Select Case row("UsoEdificio")
                        Case "Venta"
                            AcroFields.SetField("ChkVenta", "SI")
                        Case "Alquiler"
                            AcroFields.SetField("ChkAlquiler", "SI")
                        Case "Autouso"
                            AcroFields.SetField("ChkAutouso", "SI")
                    End Select
                End If

                If Not IsDBNull(row("E_EdificiosColindantes")) Then
                    If row("E_EdificiosColindantes") = 0 Then
                        AcroFields.SetField("ChkColindantes", "NO")
                    Else
                        AcroFields.SetField("ChkColindantes", "SI")
                    End If
                End If

                If Not IsDBNull(row("HonorariosPropiedad")) Then AcroFields.SetField("Honorarios", row("HonorariosPropiedad"))

                ' This and the next three flags treat 0 as "NO" and any other value as "SI",
                ' written into one field each.
                If Not IsDBNull(row("cchkVO")) Then
                    If row("cchkVO") = 0 Then
                        AcroFields.SetField("ChkVO", "NO")
                    Else
                        AcroFields.SetField("ChkVO", "SI")
                    End If
                End If

                If Not IsDBNull(row("Cvctp")) Then
                    If row("Cvctp") = 0 Then
                        AcroFields.SetField("ChkVS", "NO")
                    Else
                        AcroFields.SetField("ChkVS", "SI")
                    End If
                End If

                If Not IsDBNull(row("cchkRedap")) Then
                    If row("cchkRedap") = 0 Then
                        AcroFields.SetField("ChkRegistro", "NO")
                    Else
                        AcroFields.SetField("ChkRegistro", "SI")
                    End If
                End If

                If Not IsDBNull(row("Cctp")) Then
                    If row("Cctp") = 0 Then
                        AcroFields.SetField("ChkCertControl", "NO")
                    Else
                        AcroFields.SetField("ChkCertControl", "SI")
                    End If
                End If


                ' Set inside the loop, so the date fields are written once per contract row.
                fecha = Date.Now
                ' Mid on a Date first converts it to text in the current culture's short date
                ' format. The day and year slices match only a dd/MM/yyyy layout, where characters
                ' 1–2 are the day and 7–10 the year.
                AcroFields.SetField("Dia", Mid(fecha, 1, 2))
                ' The month name comes from the current culture and is upper-cased.
                AcroFields.SetField("Mes", UCase(Format(fecha, "MMMM")))
                AcroFields.SetField("Anio", Mid(fecha, 7, 4))

            Next
            ' A fresh table is used for each query so that the previous query's columns and rows
            ' do not mix with the new ones.
            tabla = Nothing
            tabla = New DataTable
            tabla.TableName = "tablalectura"

            ' Owners are linked to the contract through CONTRATADOPOR, and only the PROPIETARIOS
            ' columns are returned.
            sSQL = "SELECT Propietarios.* FROM PROPIETARIOS, CONTRATADOPOR WHERE CODPROPIETARIO= CporPROPIETARIO AND  CPorContrato=" & ncontrato
            command = New SqlCommand(sSQL, cn)
            tabla.Load(command.ExecuteReader())
            ' Reset once, before the loop. With several owners, Nombre and DNI end with the last
            ' row's values.
            sAux = ""
            For Each row In tabla.Rows
                If Not IsDBNull(row("Nombre")) Then AcroFields.SetField("Nombre", row("Nombre"))
                If Not IsDBNull(row("Cif")) Then AcroFields.SetField("DNI", row("Cif"))
                ' The address is replaced only when Direccion is present. Otherwise the CP,
                ' municipio and Provincia parts are appended to the previous text. With all four
                ' present the result is like "Address - (CP) Municipio Provincia".
                If Not IsDBNull(row("Direccion")) Then sAux = row("Direccion")
                If Not IsDBNull(row("CP")) Then sAux = sAux & " - (" & row("CP") & ")"
                If Not IsDBNull(row("municipio")) Then sAux = sAux & " " & row("municipio")
                If Not IsDBNull(row("Provincia")) Then sAux = sAux & " " & row("Provincia")

            Next


            ' Written once after the loop. If the contract has no owners, the field gets an empty
            ' string.
            AcroFields.SetField("Direccion", sAux)

            'DATOS TECNICOS
            tabla = Nothing
            tabla = New DataTable
            tabla.TableName = "tablalectura"

            ' C_GestionCobro comes from the contract, so it is the same on every technician row.
            ' There is no ORDER BY, so the server decides the row order.
            sSQL = "SELECT contratos.C_GestionCobro, contratoscolegiados.Porcentage, colegiados.Nombre, colegiados.Direccion,colegiados.CP, colegiados.DNI, colegiados.Provincia, colegiados.NaturalezaJuridica, colegiados.CColegiadoOficial, colegiados.Acreditado, colegiados.musaatPlus FROM CONTRATOS,CONTRATOSCOLEGIADOS,COLEGIADOS WHERE NContrato=" & ncontrato & " AND NContrato= CNContrato AND  CCColegiado= CColegiado"
            command = New SqlCommand(sSQL, cn)
            tabla.Load(command.ExecuteReader())

            ' i numbers the technicians. Rows after the third still increment it, but they fill no
            ' fields, because the form only has field sets 1 to 3.
            i = 1
            For Each row In tabla.Rows
                If i <= 3 Then
                    ' Nombre is written without a null check, unlike the other columns.
                    AcroFields.SetField("Tecnico" & i, row("Nombre"))
                    If Not IsDBNull(row("CColegiadoOficial")) Then AcroFields.SetField("NColegiado" & i, row("CColegiadoOficial"))
                    If Not IsDBNull(row("DNI")) Then AcroFields.SetField("DNI" & i, row("DNI"))
                    If Not IsDBNull(row("Direccion")) Then AcroFields.SetField("Direccion" & i, row("Direccion"))
                    If Not IsDBNull(row("CP")) Then AcroFields.SetField("CP" & i, row("CP"))
                    ' The numbered Municipio field receives the Provincia column.
                    If Not IsDBNull(row("Provincia")) Then AcroFields.SetField("Municipio" & i, row("Provincia"))
                    If Not IsDBNull(row("Porcentage")) Then AcroFields.SetField("Porcentaje" & i, row("Porcentage"))
                    If Not IsDBNull(row("C_GestionCobro")) Then
                        ' Because the flag is per contract, every technician row marks the same
                        ' collection box.
                        If row("C_GestionCobro") = False Then
                            AcroFields.SetField("ChkGestionCobroNo", "SI")
                        Else
                            AcroFields.SetField("ChkGestionCobroSi", "SI")
                        End If
                    End If
                    If Not IsDBNull(row("musaatPlus")) Then
                        ' The musaatPlus value goes straight into the numbered Compania field.
                        AcroFields.SetField("Compania" & i, row("musaatPlus"))
                    End If
                End If
                i = i + 1
            Next


            ' Flattening turns the filled fields into fixed page content, so the output is no
            ' longer an editable form. It must be set before Close to take effect.
            stamper.FormFlattening = True
            ' Close writes the finished document to the temporary file, which must happen before
            ' it is opened on the next line.
            stamper.Close()
            ' Starts the temporary PDF with whatever program the system associates with .pdf
            ' files.
            System.Diagnostics.Process.Start(strNombreTemporal)

        Catch ex As Exception
            ' Nothing is passed for the stamper, because it is local to the Try and not visible
            ' here. The reader and the output stream are passed on, and the exception message is
            ' shown to the user.
            CerrarSello(pdfReadera, Nothing, fsDestino)
            MessageBox.Show("no funciona: " & ex.Message)

        End Try
    End Sub
End Module

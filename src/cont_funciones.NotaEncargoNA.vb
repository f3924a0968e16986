' Fills a PDF form template with the data of one contract and opens the result. It builds a
' stamped copy of the template in a new temporary file, then runs three queries on the shared
' connection `cn`: the contract with its statistics, its promoters, and its technicians. Each
' result is loaded into a DataTable, and its columns are copied into named AcroFields. The reader,
' output stream and stamper are created before any query. `stamper.Close` must run before
' `Process.Start`, so the viewer opens a complete, flattened file. A failure in the first query
' releases the file handles and rethrows. Any later failure releases them and shows a message box
' instead.
Imports System.Web
Imports System.Windows
Imports System.Web.HttpUtility
Imports System.Data.SqlClient
Imports Newtonsoft.Json.Linq
Imports System.IO
Imports System.Data.OleDb
Imports Newtonsoft.Json
Imports System.Data.Odbc

Imports ClosedXML.Excel

Partial Module cont_funciones

    ''' <summary>
    ''' `ncontrato` selects the contract in all three queries, where it is concatenated into the SQL
    ''' text as a number.
    ''' </summary>
    Public Sub imprimirNotaEncargoNA(ByVal ncontrato As Long)


        '---------------- Emision de Definitivas
        Dim G_needFile As String = G_PathReportsNET & "NotaEncargo.pdf"
        ' The output path comes from `NuevoFicheroTemporal` with a pdf extension argument. The
        ' same path is later handed to `Process.Start`.
        Dim tmpFile As String = funcionesGenerales.NuevoFicheroTemporal("pdf")
        Dim PathFile As String = tmpFile


        Dim ifile As String = G_needFile


        ' The reader opens the template, and `FileMode.Create` creates the output file or
        ' truncates an existing one. The stamper writes a filled copy through that stream, and
        ' `AcroFields` exposes the form fields by name. `SetField` with a name the template lacks
        ' returns False and changes nothing.
        Dim lector As New iTextSharp.text.pdf.PdfReader(ifile)
        Dim salida As New FileStream(PathFile, FileMode.Create)
        Dim stamper = New iTextSharp.text.pdf.PdfStamper(lector, salida)
        Dim fields = stamper.AcroFields

        'datos de la obra
        Dim pstrsql As String = "select * from contratos, estadistica where ncontrato=" & ncontrato & " and ncontrato=encontrato"
        Dim cmd1 As New SqlCommand(pstrsql, cn)
        Dim tablalectura1 As New DataTable
        tablalectura1.TableName = "tablalectura"
        ' Only this first load is guarded separately. On failure it releases the stream and reader
        ' and rethrows, so the caller sees the error. Failures after this point are caught by the
        ' second Try below.
        Try
            tablalectura1.Load(cmd1.ExecuteReader())
        Catch
            salida.Dispose()
            lector.Close()
            Throw
        End Try

        ' `sql` is never reassigned, so it stays an empty string. Its only use is as the
        ' comparison value in the promoter loop.
        Dim sql As String = ""
        Try
            Dim Emplazamiento As String
            For Each columna As DataRow In tablalectura1.Rows
                ' Flag columns map 0 to "No" and any other value to "SI". A DBNull leaves the
                ' field as the template has it.
                If Not IsDBNull(columna.Item("cchkVO")) Then
                    If columna.Item("cchkVO") = 0 Then
                        fields.SetField("ChkVisado", "No")
                    Else
                        fields.SetField("ChkVisado", "SI")
                    End If
                End If
                If Not IsDBNull(columna.Item("C_GestionCobro")) Then
                    If columna.Item("C_GestionCobro") = 0 Then
                        fields.SetField("ChkVisadoGestion", "No")
                    Else
                        fields.SetField("ChkVisadoGestion", "SI")
                    End If
                End If
                If Not IsDBNull(columna.Item("cchkRedap")) Then
                    If columna.Item("cchkRedap") = 0 Then
                        fields.SetField("ChkRegistro", "No")
                    Else
                        fields.SetField("ChkRegistro", "SI")
                    End If
                End If
                If Not IsDBNull(columna.Item("Representante")) Then
                    fields.SetField("NombreR1", columna.Item("Representante"))
                    ' The representative's DNI is written only when a representative name exists.
                    If Not IsDBNull(columna.Item("Representante_CIF")) Then fields.SetField("DniR1", columna.Item("Representante_CIF"))
                End If
                If Not IsDBNull(columna.Item("ClaseTrabajo")) Then
                    ' The work description goes into two separate form fields.
                    fields.SetField("DescripcionObra", columna.Item("ClaseTrabajo"))
                    fields.SetField("DescripcionT1", columna.Item("ClaseTrabajo"))
                End If
                ' The address is rebuilt for each row, and each non-empty part is appended with
                ' its own separator. Example: Calle, Mayor, 5, CodPos 28001, Municipio Madrid,
                ' Provincia Madrid gives "Calle Mayor, 5 - 28001 Madrid (Madrid)". If `CnewVia` is
                ' empty, the string starts with the next separator.
                Emplazamiento = ""
                If Not IsDBNull(columna.Item("CnewVia")) Then
                    If columna.Item("CnewVia") <> "" Then
                        Emplazamiento = Emplazamiento + columna.Item("CnewVia")
                    End If
                End If
                If Not IsDBNull(columna.Item("CnewDireccion")) Then
                    If columna.Item("CnewDireccion") <> "" Then
                        Emplazamiento = Emplazamiento + " " + columna.Item("CnewDireccion")
                    End If
                End If
                If Not IsDBNull(columna.Item("CnewNumero")) Then
                    If columna.Item("CnewNumero") <> "" Then
                        Emplazamiento = Emplazamiento + ", " + columna.Item("CnewNumero")
                    End If
                End If
                If Not IsDBNull(columna.Item("CnewEscalera")) Then
                    If columna.Item("CnewEscalera") <> "" Then
                        Emplazamiento = Emplazamiento + " " + columna.Item("CnewEscalera")
                    End If
                End If
                If Not IsDBNull(columna.Item("CnewPiso")) Then
                    If columna.Item("CnewPiso") <> "" Then
                        Emplazamiento = Emplazamiento + " " + columna.Item("CnewPiso")
                    End If
                End If
                If Not IsDBNull(columna.Item("CnewPortal")) Then
                    If columna.Item("CnewPortal") <> "" Then
                        Emplazamiento = Emplazamiento + " " + columna.Item("CnewPortal")
                    End If
                End If
                If Not IsDBNull(columna.Item("CnewPuerta")) Then
                    If columna.Item("CnewPuerta") <> "" Then
                        Emplazamiento = Emplazamiento + " " + columna.Item("CnewPuerta")
                    End If
                End If
                If Not IsDBNull(columna.Item("CodPos")) Then
                    If columna.Item("CodPos") <> "" Then
                        Emplazamiento = Emplazamiento + " - " + columna.Item("CodPos")
                    End If
                End If
                If Not IsDBNull(columna.Item("Municipio")) Then
                    'localidad
                    If columna.Item("Municipio") <> "" Then
                        Emplazamiento = Emplazamiento + " " + columna.Item("Municipio")
                    End If
                End If
                If Not IsDBNull(columna.Item("Provincia")) Then
                    If columna.Item("Provincia") <> "" Then
                        Emplazamiento = Emplazamiento + " (" + columna.Item("Provincia") + ")"
                    End If
                End If
                ' This is written even when every part was empty, so the field is then set to an
                ' empty string.
                fields.SetField("Emplazamiento", Emplazamiento)
                If Not IsDBNull(columna.Item("AutorArquitecto")) Then
                    fields.SetField("AutoresProyecto", columna.Item("AutorArquitecto"))
                End If

                If Not IsDBNull(columna.Item("TipoIntervencionProfesional")) Then
                    fields.SetField("TI1", columna.Item("TipoIntervencionProfesional"))
                End If

                If Not IsDBNull(columna.Item("TipoObra")) Then
                    fields.SetField("TO1", columna.Item("TipoObra"))
                End If

                If Not IsDBNull(columna.Item("DestinoPrincipal")) Then
                    fields.SetField("DP1", columna.Item("DestinoPrincipal"))
                End If
                If Not IsDBNull(columna.Item("ClasePromotor")) Then
                    fields.SetField("TP", columna.Item("ClasePromotor"))
                End If
                If Not IsDBNull(columna.Item("SuperTotal")) Then
                    ' `SuperTotal` feeds both ST1 here and TOTAL further down.
                    fields.SetField("ST1", columna.Item("SuperTotal"))
                End If
                If Not IsDBNull(columna.Item("Volumen")) Then
                    fields.SetField("VT1", columna.Item("Volumen"))
                End If
                If Not IsDBNull(columna.Item("Presupuesto")) Then
                    ' `Emplazamiento` is reused to hold the formatted budget once the address has
                    ' been written. Group and decimal separators follow the current culture, so
                    ' 123456.7 prints as 123,456.70 € or 123.456,70 €.
                    Emplazamiento = Format(columna.Item("Presupuesto"), "##,##0.00 €")
                    fields.SetField("PEM1", Emplazamiento)
                End If
                ' The fee share is always stamped as 100%, whatever the data.
                fields.SetField("Honorarios1", "100%")
                If Not IsDBNull(columna.Item("HonorariosPropiedad")) Then
                    fields.SetField("HonorariosSinIVA1", columna.Item("HonorariosPropiedad"))
                End If
                If Not IsDBNull(columna.Item("CobDesplazamientos")) Then
                    fields.SetField("Desplazamiento1", columna.Item("CobDesplazamientos"))
                End If
                If Not IsDBNull(columna.Item("cHonorarios1Plazo")) Then
                    fields.SetField("PF1", columna.Item("cHonorarios1Plazo"))
                End If
                ' The printed date is the moment of printing, not the contract date. In the
                ' format, the backslashes make the letters of "de" literal, and the month name
                ' comes from the current culture.
                Dim hoy As Date = Date.Now
                fields.SetField("Provincia", G_ProvinciaColegio)
                fields.SetField("Fecha", Format(hoy, "d \de MMMM \de yyyy"))

                If Not IsDBNull(columna.Item("NEdificios")) Then
                    fields.SetField("NEdificios", columna.Item("NEdificios"))
                End If
                If Not IsDBNull(columna.Item("NViviendas")) Then
                    fields.SetField("NViviendas", columna.Item("NViviendas"))
                End If
                If Not IsDBNull(columna.Item("ProteccionOficial")) Then
                    If columna.Item("ProteccionOficial") = 0 Then
                        fields.SetField("ProteccionOficial", "NO")
                    Else
                        fields.SetField("ProteccionOficial", "SI")
                    End If
                End If

                ' These yes/no pairs mark only one box: 0 sets the N box and any other value sets
                ' the S box. The opposite box keeps its template value.
                If Not IsDBNull(columna.Item("EdifEntreMedianeras")) Then
                    If columna.Item("EdifEntreMedianeras") = 0 Then
                        fields.SetField("ChkMedianeraN", "SI")
                    Else
                        fields.SetField("ChkMedianeraS", "SI")
                    End If
                End If

                ' Unlike the pairs above, both boxes of this pair are always written, one SI and
                ' one NO.
                If Not IsDBNull(columna.Item("EdifEntreMasUnLado")) Then
                    If columna.Item("EdifEntreMasUnLado") = 0 Then
                        fields.SetField("ChkMasUnLado", "NO")
                        fields.SetField("ChkUnLado", "SI")
                    Else
                        fields.SetField("ChkMasUnLado", "SI")
                        fields.SetField("ChkUnLado", "NO")
                    End If
                End If
                If Not IsDBNull(columna.Item("E_EdificiosColindantes")) Then
                    If columna.Item("E_EdificiosColindantes") = 0 Then
                        fields.SetField("ChkColinN", "SI")
                    Else
                        fields.SetField("ChkColinS", "SI")
                    End If
                End If

                If Not IsDBNull(columna.Item("UsoEdificio")) Then
                    ' Only these three exact values mark a box. Any other value leaves all three
                    ' boxes as in the template.
                    Select Case columna.Item("UsoEdificio")
                        Case "Venta"
                            fields.SetField("ChkVenta", "SI")
                        Case "Alquiler"
                            fields.SetField("ChkAlquiler", "SI")
                        Case "Autouso"
                            fields.SetField("ChkAutouso", "SI")
                    End Select
                End If

                If Not IsDBNull(columna.Item("EstudioGeotecnico")) Then
                    If columna.Item("EstudioGeotecnico") = 0 Then
                        fields.SetField("ChkGeoN", "SI")
                    Else
                        fields.SetField("ChkGeoS", "SI")
                    End If
                End If
                If Not IsDBNull(columna.Item("ControlCalidad")) Then
                    If columna.Item("ControlCalidad") = 0 Then
                        fields.SetField("ChkCalidadN", "SI")
                    Else
                        fields.SetField("ChkCalidadS", "SI")
                    End If
                End If
                If Not IsDBNull(columna.Item("NivelControl")) Then
                    ' Control level follows the same rule: only the three listed values mark a
                    ' box.
                    Select Case columna.Item("NivelControl")
                        Case "Reducido"
                            fields.SetField("ChkReducido", "SI")
                        Case "Normal"
                            fields.SetField("ChkNormal", "SI")
                        Case "Alto"
                            fields.SetField("ChkAlto", "SI")
                    End Select
                End If

                If Not IsDBNull(columna.Item("EdifSobreNPlantas")) Then
                    fields.SetField("NPlantasSR", columna.Item("EdifSobreNPlantas"))
                End If
                If Not IsDBNull(columna.Item("EdifSobreSuperficie")) Then
                    fields.SetField("SupSR", columna.Item("EdifSobreSuperficie"))
                End If
                If Not IsDBNull(columna.Item("EdifBajoNPlantas")) Then
                    fields.SetField("NPlantasBR", columna.Item("EdifBajoNPlantas"))
                End If
                If Not IsDBNull(columna.Item("EdifBajoSuperficie")) Then
                    fields.SetField("SupBR", columna.Item("EdifBajoSuperficie"))
                End If
                If Not IsDBNull(columna.Item("EdifSobreAltura")) Then
                    fields.SetField("AlturaSR", columna.Item("EdifSobreAltura"))
                End If
                If Not IsDBNull(columna.Item("SuperDestVivienda")) Then
                    fields.SetField("Viviendas", columna.Item("SuperDestVivienda"))
                End If
                If Not IsDBNull(columna.Item("SuperDestGaraje")) Then
                    fields.SetField("Garajes", columna.Item("SuperDestGaraje"))
                End If
                If Not IsDBNull(columna.Item("SuperDestOtrosUsos")) Then
                    fields.SetField("Otros", columna.Item("SuperDestOtrosUsos"))
                End If
                ' TOTAL repeats the same total surface already stamped in ST1.
                If Not IsDBNull(columna.Item("SuperTotal")) Then
                    fields.SetField("TOTAL", columna.Item("SuperTotal"))
                End If

                'referencia y fecha
                If Not IsDBNull(columna.Item("CodExpediente")) Then
                    fields.SetField("RT1", columna.Item("CodExpediente"))
                End If
                If Not IsDBNull(columna.Item("FechaContrato")) Then
                    fields.SetField("FechaT1", columna.Item("FechaContrato"))
                End If
            Next
            ' The table variable is replaced for the promoter query, while the same stamper and
            ' fields keep accumulating values.
            tablalectura1 = Nothing

            '' PROMOTOR ----------------------------------
            tablalectura1 = New DataTable
            tablalectura1.TableName = "tablalectura"
            ' Promoters are reached through CONTRATADOPOR, which links owner codes to the contract
            ' number.
            pstrsql = "SELECT Propietarios.* FROM PROPIETARIOS, CONTRATADOPOR WHERE CODPROPIETARIO= CporPROPIETARIO AND  CPorContrato=" & ncontrato

            cmd1 = New SqlCommand(pstrsql, cn)
            tablalectura1.Load(cmd1.ExecuteReader())

            ' `i` is the 1-based position of the current promoter row. After the loop, `i - 1` is
            ' the number of promoter rows.
            Dim i As Integer = 1
            Dim conf As Boolean = False
            For Each columna As DataRow In tablalectura1.Rows
                ' Each name is compared with the empty `sql`. While no row has matched it, `conf`
                ' stays False and a non-matching name stamps "XXXXXXXX" into Promotor. Once a row
                ' matches, `conf` becomes True and later rows no longer write it.
                If columna.Item("Nombre") <> sql Then
                    If conf = False Then
                        fields.SetField("Promotor", "XXXXXXXX")
                    End If
                Else
                    conf = True
                End If
                ' Only the first two promoters reach the form: row 1 fills the A1 fields and row 2
                ' fills the A2 fields. Further rows are only counted.
                If (i < 3) Then
                    If i = 1 Then

                        If Not IsDBNull(columna.Item("Nombre")) Then
                            fields.SetField("NombreA1", columna.Item("Nombre"))
                        End If
                        If Not IsDBNull(columna.Item("Cif")) Then
                            fields.SetField("DniA1", columna.Item("Cif"))
                        End If
                        If Not IsDBNull(columna.Item("Direccion")) Then
                            fields.SetField("DomicilioA1", columna.Item("Direccion"))
                        End If
                        If Not IsDBNull(columna.Item("municipio")) Then
                            fields.SetField("PoblacionA1", columna.Item("municipio"))
                        End If
                        If Not IsDBNull(columna.Item("CP")) Then
                            fields.SetField("CPA1", columna.Item("CP"))
                        End If

                    Else
                        If Not IsDBNull(columna.Item("Nombre")) Then
                            fields.SetField("NombreA2", columna.Item("Nombre"))
                        End If
                        If Not IsDBNull(columna.Item("Cif")) Then
                            fields.SetField("DniA2", columna.Item("Cif"))
                        End If
                        If Not IsDBNull(columna.Item("Direccion")) Then
                            fields.SetField("DomicilioA2", columna.Item("Direccion"))
                        End If
                        If Not IsDBNull(columna.Item("municipio")) Then
                            fields.SetField("PoblacionA2", columna.Item("municipio"))
                        End If
                        If Not IsDBNull(columna.Item("CP")) Then
                            fields.SetField("CPA2", columna.Item("CP"))
                        End If


                    End If
                End If
                i = i + 1
            Next

            ' The share per promoter is 100 divided by the row count, so 3 promoters give `i = 4`
            ' and 33.33. With no rows the Double division yields Infinity without an exception,
            ' and the guard below skips writing it.
            Dim parti As Double = 100 / (i - 1)
            If i > 1 Then
                fields.SetField("Participacion", Format(parti, "##,##0.00"))
            End If

            tablalectura1 = Nothing
            tablalectura1 = New DataTable
            tablalectura1.TableName = "tablalectura"
            ' The technicians come from CONTRATOSCOLEGIADOS joined to COLEGIADOS, with each one's
            ' percentage of the contract.
            pstrsql = "SELECT contratoscolegiados.Porcentage, colegiados.Nombre, colegiados.DNI, colegiados.Sociedad, colegiados.procedencia, colegiados.musaatPlus, colegiados.CColegiadoOficial FROM CONTRATOS,CONTRATOSCOLEGIADOS,COLEGIADOS WHERE NContrato=" & ncontrato & " AND NContrato= CNContrato AND  CCColegiado= CColegiado"
            cmd1 = New SqlCommand(pstrsql, cn)
            tablalectura1.Load(cmd1.ExecuteReader())
            ' `i` is reset so that up to three technicians fill fields suffixed 1 to 3. Any later
            ' rows are skipped.
            i = 1
            For Each columna As DataRow In tablalectura1.Rows
                If i <= 3 Then

                    If Not IsDBNull(columna.Item("Sociedad")) Then
                        ' A `Sociedad` of 0 marks an individual, who fills Tecnico, DniT and SRCT.
                        ' Any other value marks a company, which fills Sociedad, NifS and SRCS.
                        ' NColegiado and Procedencia are shared by both kinds. If `Sociedad` is
                        ' DBNull, none of these fields are written.
                        If columna.Item("Sociedad") = 0 Then
                            If Not IsDBNull(columna.Item("Nombre")) Then
                                fields.SetField("Tecnico" & i, columna.Item("Nombre"))
                            End If
                            If Not IsDBNull(columna.Item("DNI")) Then
                                fields.SetField("DniT" & i, columna.Item("DNI"))
                            End If
                            If Not IsDBNull(columna.Item("CColegiadoOficial")) Then
                                fields.SetField("NColegiado" & i, columna.Item("CColegiadoOficial"))
                            End If
                            If Not IsDBNull(columna.Item("Procedencia")) Then
                                fields.SetField("Procedencia" & i, columna.Item("Procedencia"))
                            End If
                            If Not IsDBNull(columna.Item("musaatPlus")) Then
                                fields.SetField("SRCT" & i, columna.Item("musaatPlus"))
                            End If
                        Else
                            If Not IsDBNull(columna.Item("Nombre")) Then
                                fields.SetField("Sociedad" & i, columna.Item("Nombre"))
                            End If
                            If Not IsDBNull(columna.Item("DNI")) Then
                                fields.SetField("NifS" & i, columna.Item("DNI"))
                            End If
                            If Not IsDBNull(columna.Item("CColegiadoOficial")) Then
                                fields.SetField("NColegiado" & i, columna.Item("CColegiadoOficial"))
                            End If
                            If Not IsDBNull(columna.Item("Procedencia")) Then
                                fields.SetField("Procedencia" & i, columna.Item("Procedencia"))
                            End If
                            If Not IsDBNull(columna.Item("musaatPlus")) Then
                                fields.SetField("SRCS" & i, columna.Item("musaatPlus"))
                            End If
                        End If
                    End If


                    ' The percentage is written whatever `Sociedad` holds. The name "PT1" & i
                    ' produces PT11, PT12 and PT13.
                    If Not IsDBNull(columna.Item("Porcentage")) Then
                        fields.SetField("PT1" & i, columna.Item("Porcentage"))
                    End If
                End If
                i = i + 1
            Next


            ' Flattening turns the filled fields into fixed page content, so the output can no
            ' longer be edited as a form. Closing the stamper finishes writing the file, which
            ' must happen before it is opened.
            stamper.FormFlattening = True
            stamper.Close()
            ' The temporary PDF opens in whatever program the system associates with that
            ' extension.
            Process.Start(tmpFile)
        Catch ex As Exception
            ' Any failure after the first query releases the output stream and the reader, then
            ' shows the error text instead of propagating it.
            salida.Dispose()
            lector.Close()
            MessageBox.Show("no funciona: " & ex.Message)
        End Try

    End Sub




End Module

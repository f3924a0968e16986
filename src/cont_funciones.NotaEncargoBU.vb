''' <summary>
''' Fills a PDF form template with one contract's data and opens the result. imprimirNotaEncargoBU
''' opens the template and attaches a stamper whose output goes to a new temporary file. It then
''' runs three queries in order: the contract with its statistics and intervention type, then the
''' owners, then the professionals. Their columns are copied into named form fields through the
''' stamper's AcroFields. Finally it writes the province and the current day, month and year,
''' flattens the form, closes the stamper and asks the shell to open the file, while any exception
''' closes the stream and reader and is shown in a message box.
''' </summary>
Module cont_funciones


    ''' <summary>
    ''' ncontrato selects the contract in all three queries and is placed into each SQL text as a
    ''' number. The Sub returns nothing: its result is the opened PDF, or a message box when a step
    ''' fails.
    ''' </summary>
    Public Sub imprimirNotaEncargoBU(ByVal ncontrato As Long)

        ' Declared before Try so the Catch block can close them after a failure. They stay Nothing
        ' if the failure happens before they are created, which is why the Catch tests them first.
        Dim reader As iTextSharp.text.pdf.PdfReader = Nothing
        Dim salida As IO.FileStream = Nothing

        Try
            ' defino las variables
            Dim _SqlCadena As String
            Dim tablacontratos As DataTable
            Dim micomando As SqlClient.SqlCommand

            Dim _Fila As DataRow
            Dim _Fila2 As DataRow
            Dim _Fila3 As DataRow

            Dim _ficheroTemporal As String
            Dim stamper As iTextSharp.text.pdf.PdfStamper

            ' apunto a la plantilla
            Dim ficheroplantilla As String = G_PathReportsNET & "NotaEncargo.pdf"

            ' apunto al documento temporal
            _ficheroTemporal = NuevoFicheroTemporal("pdf")

            ' apunto al documento final
            Dim ficherofinal As String = _ficheroTemporal

            ' creo los lectores
            reader = New iTextSharp.text.pdf.PdfReader(ficheroplantilla)
            ' FileMode.Create makes a new file, or truncates an existing file with the same name
            ' to zero length.
            salida = New IO.FileStream(ficherofinal, IO.FileMode.Create)
            ' The stamper reads the template through reader and writes the filled copy into
            ' salida. Nothing complete reaches the file until stamper.Close is called.
            stamper = New iTextSharp.text.pdf.PdfStamper(reader, salida)

            ' apunto al formulario en el stamper
            Dim form As iTextSharp.text.pdf.AcroFields
            ' Every SetField below goes through this object and addresses template fields by name.
            ' A name with no matching field in the template fills nothing.
            form = stamper.AcroFields

            ' relleno el formulario
            _SqlCadena = "select * from contratos, estadistica, vTiposIntervenciones" & _
                         " where ncontrato=" & ncontrato & _
                         " and ncontrato=encontrato" & _
                         " and TipoIntervencionProfesional=idTiposIntervenciones"

            ' Joins contracts to estadistica on ncontrato = encontrato and to the
            ' intervention-type view on the intervention type. Each matching row is copied in
            ' turn, so with several rows the later ones overwrite fields set by earlier ones. With
            ' no rows the contract section stays blank, but owners, professionals and the final
            ' fields are still written.
            micomando = New SqlClient.SqlCommand(_SqlCadena, cn)
            tablacontratos = New DataTable
            tablacontratos.TableName = "tablalectura"
            tablacontratos.Load(micomando.ExecuteReader)

            Dim concatenar As String = ""
            For Each _Fila In tablacontratos.Rows
                With _Fila
                    ' DATOS DEL ENCARGO
                    ' _________________________

                    ' N EXPEDIENTE Y FECHA
                    If Not IsDBNull(_Fila("CodExpediente")) Then
                        ' A value is written only when its column is not DBNull, so the template's
                        ' own value stays in place otherwise. The same guard repeats for every
                        ' field below.
                        form.SetField("NExpediente", _Fila("CodExpediente"))
                    End If
                    If Not IsDBNull(_Fila("FechaContrato")) Then
                        form.SetField("FechaExpediente", _Fila("FechaContrato"))
                    End If

                    ' N VISADO
                    If Not IsDBNull(_Fila("CodVisado")) Then
                        form.SetField("NVisado", _Fila("CodVisado"))
                    End If
                    If Not IsDBNull(_Fila("FechaVisado")) Then
                        form.SetField("FechaVisado", _Fila("FechaVisado"))
                    End If

                    ' GESTION DE COBRO
                    If Not IsDBNull(_Fila("C_GestionCobro")) Then
                        ' Flag columns are compared with 0: zero writes NO and any other value
                        ' writes SI into the same field. The next three flags and VPO follow the
                        ' same two-way rule.
                        If _Fila("C_GestionCobro") = 0 Then
                            form.SetField("ChkGestionCobro", "NO")
                        Else
                            form.SetField("ChkGestionCobro", "SI")
                        End If
                    End If

                    ' CONTROL DOCUMENTAL
                    If Not IsDBNull(_Fila("Cctp")) Then
                        If _Fila("Cctp") = 0 Then
                            form.SetField("ChkControlDoc", "NO")
                        Else
                            form.SetField("ChkControlDoc", "SI")
                        End If
                    End If

                    ' REGISTRO DE DOCUMENTOS
                    If Not IsDBNull(_Fila("cchkRedap")) Then
                        If _Fila("cchkRedap") = 0 Then
                            form.SetField("ChkRegistro", "NO")
                        Else
                            form.SetField("ChkRegistro", "SI")
                        End If
                    End If

                    ' VISADO ELECTRÓNICO
                    If Not IsDBNull(_Fila("Cvctp")) Then
                        If _Fila("Cvctp") = 0 Then
                            form.SetField("ChkVV", "NO")
                        Else
                            form.SetField("ChkVV", "SI")
                        End If
                    End If

                    ' REPRESENTANTE
                    If Not IsDBNull(_Fila("Representante")) Then
                        ' The representative's CIF is written only when a representative name
                        ' exists, so a CIF without a name is ignored.
                        form.SetField("Representante", _Fila("Representante"))
                        If Not IsDBNull(_Fila("Representante_CIF")) Then
                            form.SetField("DNIRepre", _Fila("Representante_CIF"))
                        End If
                    End If

                    ' DATOS DE LA OBRA
                    '__________________________


                    ' CLASE DE TRABAJO
                    Dim denominacionTrabajo As String = ""

                    If Not IsDBNull(_Fila("Clase")) Then
                        ' Builds "Clase - Descripcion". For example, Clase A and Descripcion B
                        ' give "A - B", and Descripcion alone gives " - B". When both are null an
                        ' empty value is still written to TipoIntervencion.
                        denominacionTrabajo = denominacionTrabajo & _Fila("Clase")
                    End If
                    If Not IsDBNull(_Fila("Descripcion")) Then
                        denominacionTrabajo = denominacionTrabajo & " - " & _Fila("Descripcion")
                    End If
                    form.SetField("TipoIntervencion", denominacionTrabajo)

                    If Not IsDBNull(_Fila("ClaseTrabajo")) Then
                        form.SetField("Denominacion", _Fila("ClaseTrabajo"))
                    End If

                    ' EMPLAZAMIENTO
                    Dim emplazamientocompleto As String = ""
                    ' AndAlso stops before the <> "" test when the column is DBNull. CnewVia
                    ' "Calle" with CnewDireccion "Mayor" gives "Calle Mayor", while the direction
                    ' alone gives a value starting with a space.
                    If Not IsDBNull(_Fila("CnewVia")) AndAlso _Fila("CnewVia") <> "" Then
                        emplazamientocompleto = emplazamientocompleto + _Fila("CnewVia")
                    End If
                    If Not IsDBNull(_Fila("CnewDireccion")) AndAlso _Fila("CnewDireccion") <> "" Then
                        emplazamientocompleto = emplazamientocompleto + " " + _Fila("CnewDireccion")
                    End If
                    form.SetField("Emplazamiento", emplazamientocompleto)
                    If Not IsDBNull(_Fila("CnewNumero")) Then
                        form.SetField("EmplazamientoNum", _Fila("CnewNumero"))
                    End If
                    If Not IsDBNull(_Fila("CodPos")) Then
                        form.SetField("EmplazamientoCP", _Fila("CodPos"))
                    End If
                    If Not IsDBNull(_Fila("Municipio")) Then
                        form.SetField("EmplazamientoLocalidad", _Fila("Municipio"))
                    End If

                    ' TECNICOS OTROS
                    If Not IsDBNull(_Fila("AutorArquitecto")) Then
                        form.SetField("OtrosTecnicosP", _Fila("AutorArquitecto"))
                    End If

                    ' TITULACION
                    If Not IsDBNull(_Fila("RefAutor")) Then
                        form.SetField("TitulacionP", _Fila("RefAutor"))
                    End If

                    ' SUPERFICIE
                    Dim supeVolu As String = ""
                    If Not IsDBNull(_Fila("SuperTotal")) Then
                        ' SuperTotal 120 with Volumen 350 gives "120 / 350", and Volumen alone
                        ' gives " / 350".
                        supeVolu = supeVolu & _Fila("Supertotal")
                    End If
                    If Not IsDBNull(_Fila("Volumen")) Then
                        supeVolu = supeVolu & " / " & _Fila("Volumen")
                    End If
                    form.SetField("SupVol", supeVolu)

                    ' PEM APROXIMANDO
                    If Not IsDBNull(_Fila("Presupuesto")) Then
                        ' supeVolu is reused here because SupVol has already been written. The
                        ' pattern groups thousands, keeps two decimals with the current culture's
                        ' separators and appends the euro sign. For example, 1234.5 becomes
                        ' 1,234.50 € in a culture that groups with commas.
                        supeVolu = Format(_Fila("Presupuesto"), "##,##0.00 €")
                        form.SetField("PEM", supeVolu)
                    End If

                    ' TIPO DE OBRA
                    If Not IsDBNull(_Fila("Tipo")) Then
                        ' The value Oficial marks the yes box, and any other value, including an
                        ' empty string, marks the separate no box. Only one of the two fields is
                        ' written; the other keeps its template value.
                        If _Fila("Tipo") = "Oficial" Then
                            form.SetField("ChkObraOficialSi", "SI")
                        Else
                            form.SetField("ChkObraOficialNo", "SI")
                        End If
                    End If

                    ' TIPOLOGIA DE INTERVENCION PROFESIONAL
                    If Not IsDBNull(_Fila("TipoIntervencionProfesional")) Then
                        form.SetField("TI", _Fila("TipoIntervencionProfesional"))
                    End If

                    ' TIPOLOGIA DE OBRA
                    If Not IsDBNull(_Fila("TipoObra")) Then
                        form.SetField("TO", _Fila("TipoObra"))
                    End If

                    ' DESTINOS
                    If Not IsDBNull(_Fila("DestinoPrincipal")) Then
                        form.SetField("DP", _Fila("DestinoPrincipal"))
                    End If

                    ' TIPOLOGIA DE PROMOTOR
                    If Not IsDBNull(_Fila("ClasePromotor")) Then
                        form.SetField("TP", _Fila("ClasePromotor"))
                    End If

                    ' TABLA SUPERFICIES
                    '______________________________

                    ' SUPERFICIES

                    If Not IsDBNull(_Fila("SuperTotal")) Then
                        ' The raw total surface is written here, while SupVol above holds it
                        ' joined with the volume.
                        form.SetField("TOTAL", _Fila("SuperTotal"))
                    End If

                    If Not IsDBNull(_Fila("SuperDestVivienda")) Then
                        form.SetField("Viviendas", _Fila("SuperDestVivienda"))
                    End If

                    If Not IsDBNull(_Fila("SuperDestGaraje")) Then
                        form.SetField("Garaje", _Fila("SuperDestGaraje"))
                    End If

                    If Not IsDBNull(_Fila("SuperDestOtrosUsos")) Then
                        form.SetField("Otros", _Fila("SuperDestOtrosUsos"))
                    End If

                    ' NUMERO DE EDIFICIOS, VIVIENDAS, ...
                    '____________________________________________________

                    If Not IsDBNull(_Fila("NEdificios")) Then
                        form.SetField("NEdificios", _Fila("NEdificios"))
                    End If

                    If Not IsDBNull(_Fila("NViviendas")) Then
                        form.SetField("NViviendas", _Fila("NViviendas"))
                    End If

                    ' VIVIENDA DE PROTECCION OFICIAL
                    '___________________________________

                    If Not IsDBNull(_Fila("ProteccionOficial")) Then
                        If _Fila("ProteccionOficial") = 0 Then
                            form.SetField("VPO", "NO")
                        Else
                            form.SetField("VPO", "SI")
                        End If
                    End If


                    ' POSICION DEL EDIFICIO
                    '_____________________________________________

                    If Not IsDBNull(_Fila("EdifEntreMedianeras")) Then
                        ' These flags use two separate check fields: zero sets the N field to SI,
                        ' and any other value sets the S field. The field not chosen is left
                        ' untouched. EstudioGeotecnico and ControlCalidad follow the same rule.
                        If _Fila("EdifEntreMedianeras") = 0 Then
                            form.SetField("ChkMedianeraN", "SI")
                        Else
                            form.SetField("ChkMedianeraS", "SI")
                        End If
                    End If

                    ' Unlike the medianera pair, both fields are written on each branch, so the
                    ' two boxes always disagree when the column has a value.
                    If Not IsDBNull(_Fila("EdifEntreMasUnLado")) Then
                        If _Fila("EdifEntreMasUnLado") = 0 Then
                            form.SetField("ChkMasUnLado", "NO")
                            form.SetField("ChkUnLado", "SI")
                        Else
                            form.SetField("ChkMasUnLado", "SI")
                            form.SetField("ChkUnLado", "NO")
                        End If
                    End If

                    If Not IsDBNull(_Fila("E_EdificiosColindantes")) Then
                        If _Fila("E_EdificiosColindantes") = 0 Then
                            form.SetField("ChkColin", "NO")
                        Else
                            form.SetField("ChkColin", "SI")
                        End If
                    End If


                    ' USO DEL EDIFICIO
                    '________________________________________________

                    If Not IsDBNull(_Fila("UsoEdificio")) Then
                        ' Only the three listed values tick a box. Any other text leaves all three
                        ' boxes as they are in the template.
                        Select Case _Fila("UsoEdificio")
                            Case "Venta"
                                form.SetField("ChkVenta", "SI")
                            Case "Alquiler"
                                form.SetField("ChkAlquiler", "SI")
                            Case "Autouso"
                                form.SetField("ChkAutouso", "SI")
                        End Select
                    End If

                    ' PROYECTO DEFINITIVO
                    '_______________________________________

                    If Not IsDBNull(_Fila("EstudioGeotecnico")) Then
                        If _Fila("EstudioGeotecnico") = 0 Then
                            form.SetField("ChkGeoN", "SI")
                        Else
                            form.SetField("ChkGeoS", "SI")
                        End If
                    End If

                    If Not IsDBNull(_Fila("ControlCalidad")) Then
                        If _Fila("ControlCalidad") = 0 Then
                            form.SetField("ChkCalidadN", "SI")
                        Else
                            form.SetField("ChkCalidadS", "SI")
                        End If
                    End If

                    ' NIVEL DE CONTROL
                    '_________________________________________

                    If Not IsDBNull(_Fila("NivelControl")) Then
                        ' Same rule as the building use: a level outside the three listed ticks
                        ' nothing.
                        Select Case _Fila("NivelControl")
                            Case "Reducido"
                                form.SetField("ChkReducido", "SI")
                            Case "Normal"
                                form.SetField("ChkNormal", "SI")
                            Case "Alto"
                                form.SetField("ChkAlto", "SI")
                        End Select
                    End If

                    ' PLANTAS BAJO RASANTE Y SOBRE RASANTE
                    '__________________________________________

                    If Not IsDBNull(_Fila("EdifSobreNPlantas")) Then
                        form.SetField("NPlantasSR", _Fila("EdifSobreNPlantas"))
                    End If

                    If Not IsDBNull(_Fila("EdifSobreSuperficie")) Then
                        form.SetField("SupSR", _Fila("EdifSobreSuperficie"))
                    End If

                    If Not IsDBNull(_Fila("EdifBajoNPlantas")) Then
                        form.SetField("NPlantasBR", _Fila("EdifBajoNPlantas"))
                    End If

                    If Not IsDBNull(_Fila("EdifBajoSuperficie")) Then
                        form.SetField("SupBR", _Fila("EdifBajoSuperficie"))
                    End If

                    ' ALTURA DEL EDIFICIO
                    '_______________________________________

                    If Not IsDBNull(_Fila("EdifSobreAltura")) Then
                        form.SetField("Altura", _Fila("EdifSobreAltura"))
                    End If

                    ' OBSERVACIONES
                    '_____________________________________________

                    If Not IsDBNull(_Fila("Observaciones")) Then
                        form.SetField("Observaciones", _Fila("Observaciones"))
                    End If

                    ' FIN DE LA NOTA DE ENCARGO
                    '____________________________________________________________________________

                End With
            Next

            ' relleno los datos de los propietarios

            tablacontratos = Nothing
            ' A fresh table is needed because Load into the previous table would add the owner
            ' rows to the contract's columns. A new table holds only the owner columns.
            tablacontratos = New DataTable
            tablacontratos.TableName = "tablalectura"

            ' Owners are linked to the contract through CONTRATADOPOR. The query has no ORDER BY,
            ' so which owner comes first is left to the database.
            _SqlCadena = "SELECT Propietarios.* FROM PROPIETARIOS, CONTRATADOPOR" & _
                            " WHERE CODPROPIETARIO= CporPROPIETARIO AND " & _
                             " CPorContrato=" & ncontrato

            micomando = New SqlClient.SqlCommand(_SqlCadena, cn)
            tablacontratos.Load(micomando.ExecuteReader)

            Dim contadorProp As Integer = 1
            For Each _Fila2 In tablacontratos.Rows
                ' Only the first owner row fills the form. The counter still advances for later
                ' rows, but they write nothing.
                If contadorProp = 1 Then

                    If Not IsDBNull(_Fila2("Nombre")) Then
                        form.SetField("Nombre", _Fila2("Nombre"))
                    End If
                    If Not IsDBNull(_Fila2("Cif")) Then
                        form.SetField("NIF", _Fila2("Cif"))
                    End If
                    If Not IsDBNull(_Fila2("Telefono")) Then
                        form.SetField("Telefono", _Fila2("Telefono"))
                    End If
                    If Not IsDBNull(_Fila2("Fax")) Then
                        form.SetField("Fax", _Fila2("Fax"))
                    End If
                    If Not IsDBNull(_Fila2("Direccion")) Then
                        form.SetField("Direccion", _Fila2("Direccion"))
                    End If
                    If Not IsDBNull(_Fila2("CP")) Then
                        form.SetField("CP", _Fila2("CP"))
                    End If
                    If Not IsDBNull(_Fila2("municipio")) Then
                        form.SetField("Localidad", _Fila2("municipio"))
                    End If

                End If

                contadorProp = contadorProp + 1

            Next

            ' relleno los datos de los colegiados

            tablacontratos = Nothing
            ' A new table again, so the professional rows are not merged into the owner table.
            tablacontratos = New DataTable
            tablacontratos.TableName = "tablalectura"

            ' Reads the share, name, DNI, Sociedad flag, procedencia, musaatPlus and official
            ' number of each professional linked to the contract through CONTRATOSCOLEGIADOS.
            _SqlCadena = "SELECT contratoscolegiados.Porcentage, colegiados.Nombre, colegiados.DNI, colegiados.Sociedad, colegiados.procedencia, colegiados.musaatPlus, colegiados.CColegiadoOficial" & _
                            " FROM CONTRATOS,CONTRATOSCOLEGIADOS,COLEGIADOS" & _
                             " WHERE NContrato=" & ncontrato & " AND NContrato= CNContrato AND " & _
                             " CCColegiado= CColegiado"

            micomando = New SqlClient.SqlCommand(_SqlCadena, cn)
            tablacontratos.Load(micomando.ExecuteReader)

            Dim contadorColegiados As Integer = 1
            For Each _Fila3 In tablacontratos.Rows

                With _Fila3

                    ' primeros tres tecnicos individuales

                    If contadorColegiados <= 3 Then

                        If Not IsDBNull(_Fila3("Sociedad")) Then
                            If _Fila3("Sociedad") = 0 Then

                                If Not IsDBNull(_Fila3("Nombre")) Then
                                    ' Field names are built from the counter, so the second
                                    ' individual fills Tecnico2, CR2, NC2, NIF2, %2 and RC2.
                                    form.SetField("Tecnico" & contadorColegiados, _Fila3("Nombre"))
                                End If

                                If Not IsDBNull(_Fila3("Procedencia")) Then
                                    form.SetField("CR" & contadorColegiados, _Fila3("Procedencia"))
                                End If

                                If Not IsDBNull(_Fila3("CColegiadoOficial")) Then
                                    form.SetField("NC" & contadorColegiados, _Fila3("CColegiadoOficial"))
                                End If

                                If Not IsDBNull(_Fila3("DNI")) Then
                                    form.SetField("NIF" & contadorColegiados, _Fila3("DNI"))
                                End If

                                If Not IsDBNull(_Fila3("Porcentage")) Then
                                    form.SetField("%" & contadorColegiados, _Fila3("Porcentage"))
                                End If

                                If Not IsDBNull(_Fila3("musaatPlus")) Then
                                    form.SetField("RC" & contadorColegiados, _Fila3("musaatPlus"))
                                End If

                                contadorColegiados = contadorColegiados + 1

                            Else

                                ' A firm goes into the single Sociedad field as "Nombre - DNI", or
                                ' just the name when DNI is null. A later firm row overwrites an
                                ' earlier one.
                                Dim concatenarSociedad As String = ""

                                If Not IsDBNull(_Fila3("Nombre")) Then
                                    concatenarSociedad = concatenarSociedad & _Fila3("Nombre")
                                End If
                                If Not IsDBNull(_Fila3("DNI")) Then
                                    concatenarSociedad = concatenarSociedad & " - " & _Fila3("DNI")
                                End If

                                form.SetField("Sociedad", concatenarSociedad)

                                If Not IsDBNull(_Fila3("CColegiadoOficial")) Then
                                    form.SetField("NInscripcion", _Fila3("CColegiadoOficial"))
                                End If

                            End If
                        End If
                    End If

                End With
            Next


            ' relleno los datos finales

            Dim _fecha As Date = Date.Now

            ' These final fields do not depend on the queries and are written even when every
            ' query returns no rows.
            form.SetField("Provincia", G_ProvinciaColegio)
            ' Day and year are read from fixed character positions of the date's text form: 1 to 2
            ' and 7 to 10.
            form.SetField("Dia", Mid(_fecha, 1, 2))
            ' MMMM gives the full month name in the current culture, which is then upper-cased.
            form.SetField("Mes", UCase(Format(_fecha, "MMMM")))
            form.SetField("Anio", Mid(_fecha, 7, 4))


            ' cierro y abro pdf
            stamper.FormFlattening = True
            ' Close writes the stamped document into salida. The file is complete only after this,
            ' which is why opening it comes next.
            stamper.Close()
            ' Opens the temporary file with the program associated with .pdf files.
            Process.Start(_ficheroTemporal)

        Catch ex As Exception
            ' Closing the stream and reader releases the temporary file and the template after a
            ' failure. The open step is never reached, so no partial file is shown.
            If salida IsNot Nothing Then salida.Close()
            If reader IsNot Nothing Then reader.Close()
            ' The exception ends here: the user sees its message and the Sub returns normally.
            MessageBox.Show("no funciona: " & ex.Message)
        End Try

    End Sub


End Module

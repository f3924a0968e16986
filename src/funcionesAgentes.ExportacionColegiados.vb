' Copies colegiado records read through the cn connection into the colegiados table on cnExtranet,
' inserting rows that are not there yet and updating rows matched by ccolegiadooficial.
' exportar_colegiados walks the rows of the caller's query, turns each null into an empty string,
' zero or False, loads the target row into a DataSet and writes it back through a SqlDataAdapter
' whose commands come from a SqlCommandBuilder. When an exported row is a sociedad, it then calls
' exportar_colegiados_Sociedad, which exports each member by calling exportar_colegiados again and
' rebuilds the SOCIEDADCOLEGIADOS link rows on cnExtranet. Both functions need cn and cnExtranet
' open, and they read the G_ProvinciaColegio and G_ProvinciaColegio_Prefijo globals. Failures are
' logged through AlmacenarERROR.
Imports System.Data
Imports System.Data.SqlClient
Imports System
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Module funcionesAgentes


    ''' <summary>
    ''' vsql is run on cn and must return the columns read below, including e-mail and
    ''' ccolegiadoconsaldo, and also delegacion when the province is Tenerife. It returns True only
    ''' when every row was written without an exception.
    ''' </summary>
    Function exportar_colegiados(vsql As String) As Boolean
        'PASAR COLEGIADOS de ICDESKTOP a GALVATORCLOUD
        Dim adapter As New SqlDataAdapter
        Dim Ds As New DataSet
        Dim SQL As String
        ' This command reads the source rows. The adapter built later in the loop uses cnExtranet
        ' instead.
        Dim cmd As New SqlCommand(vsql, cn)
        Dim Dt As DataTable = New DataTable
        Dim Dr As DataRow

        Dim sNombre As String
        Dim sApellidos As String

        Dim i As Long
        Dim sDni As String
        Dim sDireccion As String
        Dim sPoblacion As String
        Dim sTelefono As String
        Dim sMovil As String
        Dim sParticular As String
        Dim sOficina As String
        Dim sDoctor As String
        Dim sFechaAlta As String
        Dim sProvincia As String
        Dim sCp As String
        Dim sSociedad As Boolean
        Dim sSituacion As String
        Dim sImporteCobertura As Double
        Dim sResponsabilidadCivil As Double
        Dim sAcreditado As String
        Dim sMusaat As Boolean
        Dim sMUsaatPlus As String
        Dim sCColegiadoOficial As String
        Dim sCColegiadoInterno As String
        Dim sEmail As String
        Dim bCcolegiadoConSaldo As Boolean
        Dim sResponsable As String
        Dim bHayERROR As Boolean
        Dim bHayColegiadosAGalvatorCLOUD As Boolean
        Dim bEsNuevo As Boolean
        Dim bEsSociedad As Boolean
        Dim sDelegacion As String

        i = 0
        bHayColegiadosAGalvatorCLOUD = False
        bEsSociedad = False

        ' Declared outside the loop, so it keeps its value between rows. If Max returns null, a
        ' new row takes whatever the previous new row used, or 0 on the first one.
        Dim codigoColegiado As Long
        codigoColegiado = 0

        Try
            Dt.TableName = "TablaLectura"
            ' ExecuteReader needs cn to be open. Any failure here goes to the Catch block before a
            ' single row is written.
            Dt.Load(cmd.ExecuteReader)


            For Each Dr In Dt.Rows

                Dim sNombreCompleto As String

                ' Reset for each row. It is set again only when the lookup on cnExtranet finds no
                ' match.
                bEsNuevo = False

                ' Each source column is copied into a local with a fallback: empty string, 0 or
                ' False. The later writes then test for these fallbacks and turn them back into
                ' DBNull.
                If IsDBNull(Dr("Nombre")) = False Then
                    sNombreCompleto = Dr("nombre")
                Else
                    sNombreCompleto = ""
                End If
                If IsDBNull(Dr("dni")) = False Then
                    sDni = Dr("dni")
                Else
                    sDni = ""
                End If
                If IsDBNull(Dr("direccion")) = False Then
                    sDireccion = Dr("direccion")
                Else
                    sDireccion = ""
                End If
                If IsDBNull(Dr("cp")) = False Then
                    sCp = Dr("cp")
                Else
                    sCp = ""
                End If

                If IsDBNull(Dr("movil")) = False Then
                    sMovil = Dr("movil")
                Else
                    sMovil = ""
                End If
                If IsDBNull(Dr("particular")) = False Then
                    sParticular = Dr("particular")
                Else
                    sParticular = ""
                End If
                If IsDBNull(Dr("oficina")) = False Then
                    sOficina = Dr("oficina")
                Else
                    sOficina = ""
                End If

                If IsDBNull(Dr("situacion")) = False Then
                    sSituacion = Dr("situacion")
                Else
                    sSituacion = ""
                End If
                If IsDBNull(Dr("sociedad")) = False Then
                    ' sociedad is read as a Boolean. It decides both the value written and whether
                    ' the sociedad links are exported after the row is saved.
                    sSociedad = Dr("sociedad")
                Else
                    sSociedad = False
                End If
                If IsDBNull(Dr("importecobertura")) = False Then
                    sImporteCobertura = Dr("importecobertura")
                Else
                    sImporteCobertura = 0
                End If
                If IsDBNull(Dr("responsabilidadcivil")) = False Then
                    sResponsabilidadCivil = Dr("responsabilidadcivil")
                Else
                    sResponsabilidadCivil = 0
                End If
                If IsDBNull(Dr("conmusat")) = False Then
                    sMusaat = Dr("conmusat")
                Else
                    sMusaat = False
                End If
                If IsDBNull(Dr("poblacion")) = False Then
                    sPoblacion = Dr("poblacion")
                Else
                    sPoblacion = ""
                End If

                If IsDBNull(Dr("provincia")) = False Then
                    sProvincia = Dr("provincia")
                Else
                    sProvincia = ""
                End If
                If IsDBNull(Dr("ccolegiadooficial")) = False Then
                    sCColegiadoOficial = Dr("ccolegiadooficial")
                Else
                    sCColegiadoOficial = ""
                End If
                If IsDBNull(Dr("acreditado")) = False Then
                    sAcreditado = Dr("acreditado")
                Else
                    sAcreditado = ""
                End If
                If IsDBNull(Dr("musaatplus")) = False Then
                    sMUsaatPlus = Dr("musaatplus")
                Else
                    sMUsaatPlus = ""
                End If
                If IsDBNull(Dr("e-mail")) = False Then
                    sEmail = Dr("e-mail")
                Else
                    sEmail = ""
                End If
                If IsDBNull(Dr("ccolegiadoconsaldo")) = False Then
                    bCcolegiadoConSaldo = Dr("ccolegiadoconsaldo")
                Else
                    bCcolegiadoConSaldo = False
                End If

                ' Delegacion is read only for Tenerife and is cut to its first two characters, so
                ' "38XYZ" becomes "38". A null becomes "0". The write near the end uses the same
                ' test, so sDelegacion is never used unset.
                If UCase(G_ProvinciaColegio) = "TENERIFE" Then
                    If IsDBNull(Dr("delegacion")) = False Then
                        sDelegacion = Mid(Dr("delegacion"), 1, 2)
                    Else
                        sDelegacion = "0"
                    End If
                End If

                ' Every exported row gets rol "6", whether it is new or already existed.
                sCColegiadoInterno = "6"

                '--------10 son los digitos del DNI

                sDni = Right(Trim(sDni), 10)

                Dim scolegiado As String
                ' The existence check is parameterised and matches on the official number alone.
                ' An empty official number is looked up as the empty string.
                SQL = "Select ccolegiadooficial from colegiados where ccolegiadooficial=@ccolegiadooficial"

                'Obtener Código COLEGIADO
                Dim cmd1 As New SqlCommand(SQL, cnExtranet)
                cmd1.Parameters.AddWithValue("@ccolegiadooficial", sCColegiadoOficial)
                Dim Dt1 As DataTable = New DataTable
                Dim Dr1 As DataRow

                scolegiado = ""
                Dt1.Load(cmd1.ExecuteReader)

                ' If several target rows share the same official number, the last non-null value
                ' read wins.
                For Each Dr1 In Dt1.Rows
                    If IsDBNull(Dr1(0)) = False Then
                        scolegiado = Dr1(0)
                    End If
                Next
                Dt1 = Nothing
                cmd1 = Nothing

                ' Not finding the official number on cnExtranet is the only thing that makes a row
                ' new.
                If scolegiado = "" Then bEsNuevo = True

                Dim codigousuario As Long

                If bEsNuevo = True Then
                    Dim SQL2 As String
                    Dim cmd2 As SqlCommand
                    Dim Dt2 As DataTable
                    Dim Dr2 As DataRow

                    ' The new key is the current maximum plus one, so a maximum of 41 gives 42.
                    ' The key is worked out in code rather than by the database.
                    SQL2 = "Select Max(ccolegiado) from colegiados"
                    cmd2 = New SqlCommand(SQL2, cnExtranet)

                    Dt2 = New DataTable
                    Dt2.Load(cmd2.ExecuteReader)

                    For Each Dr2 In Dt2.Rows
                        If IsDBNull(Dr2(0)) = False Then
                            codigoColegiado = Dr2(0) + 1
                        End If
                    Next
                    Dt2 = Nothing
                    cmd2 = Nothing
                Else
                    ' For an existing row, vsql is replaced with a query for that single row. vsql
                    ' stays replaced for the rest of the loop, so a later new row fills from this
                    ' query instead of the caller's.
                    vsql = "SELECT * FROM colegiados where ccolegiadooficial='" & Replace(scolegiado, "'", "''") & "'"
                End If

                ' A fresh DataSet on each pass, so only the rows just filled plus the one added or
                ' edited below can reach Update.
                Ds = Nothing
                Ds = New DataSet

                'Formar la Tabla
                adapter = New SqlDataAdapter(vsql, cnExtranet)
                ' The Fill gives the table its schema on cnExtranet. SqlCommandBuilder needs a key
                ' column in that select result to build the update command.
                adapter.Fill(Ds, "TABLA")

                'REcuperar la tabla
                Dim cb As SqlCommandBuilder = New SqlCommandBuilder(adapter)
                ' Only the insert and update commands are set. Rows loaded by Fill and left
                ' unchanged produce no command when Update runs.
                adapter.InsertCommand = cb.GetInsertCommand
                adapter.UpdateCommand = cb.GetUpdateCommand

                If bEsNuevo = True Then
                    ' A new row gets the computed key and a login. The login is the trimmed DNI,
                    ' or the official number when there is no DNI.
                    Dr = Ds.Tables("TABLA").Rows.Add()
                    Dr("ccolegiado") = codigoColegiado
                    If sDni <> "" Then
                        Dr("usuario") = sDni
                    Else
                        Dr("usuario") = sCColegiadoOficial
                    End If

                    ' When the prefix is "GR", the password is the DNI. With any other prefix it
                    ' is the official number.
                    Select Case G_ProvinciaColegio_Prefijo
                        Case "GR"
                            Dr("clave") = sDni
                        Case Else
                            Dr("clave") = sCColegiadoOficial
                    End Select
                Else
                    ' An existing row is edited in place as the first row returned by the fill.
                    Dr = Ds.Tables("TABLA").Rows(0)
                End If

                Dr("rol") = sCColegiadoInterno

                ' Right keeps the last 100 characters of a longer name, so any excess is cut from
                ' the front.
                If sNombreCompleto <> "" Then
                    Dr("nombre") = Right(Trim(sNombreCompleto), 100)
                Else
                    Dr("nombre") = DBNull.Value
                End If

                If sDni <> "" Then
                    Dr("dni") = sDni
                Else
                    Dr("dni") = DBNull.Value
                End If
                If sDireccion <> "" Then
                    Dr("direccion") = sDireccion
                Else
                    Dr("direccion") = DBNull.Value
                End If

                If sCp <> "" Then
                    Dr("cp") = sCp
                Else
                    Dr("cp") = DBNull.Value
                End If
                If sMovil <> "" Then
                    Dr("movil") = sMovil
                Else
                    Dr("movil") = DBNull.Value
                End If
                If sOficina <> "" Then
                    Dr("oficina") = sOficina
                Else
                    Dr("oficina") = DBNull.Value
                End If
                If sParticular <> "" Then
                    Dr("particular") = sParticular
                Else
                    Dr("particular") = DBNull.Value
                End If
                If sSituacion <> "" Then
                    Dr("situacion") = sSituacion
                Else
                    Dr("situacion") = DBNull.Value
                End If
                ' bEsSociedad is set here for each row and is read again after Update to decide
                ' whether to export the links.
                If sSociedad = True Then
                    Dr("sociedad") = 1
                    bEsSociedad = True
                Else
                    Dr("sociedad") = 0
                    bEsSociedad = False
                End If
                ' A zero amount is stored as NULL, so a zero and a missing value end up the same
                ' in the target.
                If sImporteCobertura = 0 Then
                    Dr("importecobertura") = DBNull.Value
                Else
                    Dr("importecobertura") = sImporteCobertura
                End If
                If sResponsabilidadCivil = 0 Then
                    Dr("responsabilidadcivil") = DBNull.Value
                Else
                    Dr("responsabilidadcivil") = sResponsabilidadCivil
                End If
                ' musaatplus is cleared first and set only when conmusat is true and a value was
                ' supplied. A colegiado without MUSAAT never keeps an old musaatplus.
                Dr("musaatplus") = DBNull.Value
                If sMusaat = True Then
                    Dr("conmusat") = 1
                    If sMUsaatPlus <> "" Then
                        Dr("musaatplus") = sMUsaatPlus
                    End If
                Else
                    Dr("conmusat") = 0
                End If
                If sPoblacion <> "" Then
                    Dr("poblacion") = sPoblacion
                Else
                    Dr("poblacion") = DBNull.Value
                End If
                If sProvincia <> "" Then
                    Dr("provincia") = sProvincia
                Else
                    Dr("provincia") = DBNull.Value
                End If
                If sAcreditado <> "" Then
                    Dr("acreditado") = sAcreditado
                Else
                    Dr("acreditado") = DBNull.Value
                End If
                If sCColegiadoOficial <> "" Then
                    Dr("ccolegiadooficial") = sCColegiadoOficial
                Else
                    Dr("ccolegiadooficial") = DBNull.Value
                End If
                If sEmail <> "" Then
                    ' The source e-mail column is stored in cecirculares.
                    Dr("cecirculares") = sEmail
                Else
                    Dr("cecirculares") = DBNull.Value
                End If
                If bCcolegiadoConSaldo = True Then
                    Dr("ccolegiadoconsaldo") = 1
                Else
                    Dr("ccolegiadoconsaldo") = 0
                End If

                'Ajustes a la Provincia
                If UCase(G_ProvinciaColegio) = "TENERIFE" Then
                    Dr("delegacion") = sDelegacion
                End If

                ' i counts the processed rows but is neither returned nor used afterwards.
                i = i + 1

                'ACTUALIZAR LA TABLA VIRTUAL en Galvatorcloud para trabajar ----------------------------------------------------
                adapter.Update(Ds, "TABLA")
                ' The sociedad links are exported only after this row is saved on cnExtranet. That
                ' call can in turn call this function again for each member.
                If bEsSociedad = True Then exportar_colegiados_Sociedad(sCColegiadoOficial)
            Next

            ' In this function, True in bHayERROR means success. It is set only once the loop
            ' finishes.
            bHayERROR = True

        Catch ex As Exception
            'Vemos si hay incidencia sobre alguna tabla
            AlmacenarERROR("Incidencia-63", ex.Message, "fcolegiados - Exportar a GalvatorCloud ", False)
            ' One exception ends the whole loop. Rows already sent through Update stay written.
            bHayERROR = False
        End Try

        If bHayERROR = True Then
        Else
            MsgBox("Exportación con incidencias, ver errores", MsgBoxStyle.Exclamation)
        End If
        Dt = Nothing
        cmd = Nothing

        ' Returns True on success and False after any error. On False the user has already seen
        ' the warning.
        Return bHayERROR

    End Function

    ''' <summary>
    ''' Reads the members of sociedad codSociedad and their participation shares from cn, then
    ''' exports each member through exportar_colegiados. It then deletes the sociedad's
    ''' SOCIEDADCOLEGIADOS rows on cnExtranet and inserts one row per member with the codes that
    ''' cnExtranet uses. It returns True when all steps run without an exception.
    ''' </summary>
    Function exportar_colegiados_Sociedad(codSociedad As String) As Boolean
        'LAS Sociedades son colegiados asignados con este procedimiento---------------------

        Dim SQL As String
        Dim vCodSci As Long
        Dim vCodCol As Long
        Dim vPart As Integer
        Dim NumReg As Long
        Dim NumReg2 As Integer
        Dim vCodSciInterno As Long
        Dim vCodScoInterno As Long
        Dim asociedad() As String
        Dim acolegiado() As Long
        Dim vColegiadoInt() As Long
        Dim part() As Integer
        Dim sNumeroColegiado As String

        SQL = ""
        NumReg2 = 0
        Dim i As Long

        Try

            ' The result is the CodSociedad key used to read the links from cn. The key is built
            ' into the SQL as a quoted string.
            vCodSciInterno = fCodigoColegiadoInterno(codSociedad)

            'LECTURA de la cantidad de registros
            Dim CMD As SqlCommand
            Dim Dt As DataTable
            Dim Dr As DataRow

            'Trabajar sobre sociedades para convertirlos a la TABLA leída de ICD
            NumReg = LanzarSQL_Long("select Count(*) from SOCIEDADCOLEGIADOS where CodSociedad='" & vCodSciInterno & "'", "cn")
            '-----
            SQL = "select CodColegiado,participacion from SOCIEDADCOLEGIADOS where CodSociedad='" & vCodSciInterno & "'"

            'Crear la nueva realidad de las sociedades en COLEGIADOS
            acolegiado = New Long(NumReg) {}
            ' VB array bounds are upper limits, so NumReg members give indices 0 to NumReg. For
            ' example, 3 members give four slots, and only 0 to 2 are used by the loops.
            part = New Integer(NumReg) {}

            vColegiadoInt = New Long(NumReg) {}
            ReDim asociedad(NumReg)

            'Leer las socidades
            CMD = New SqlCommand(SQL, cn)
            Dt = New DataTable
            Dt.TableName = "TablaLectura"
            ' The rows are read by a second query after the count. The filling loop expects no
            ' more rows than the count plus one.
            Dt.Load(CMD.ExecuteReader)

            'Recopilar los datos colegiados
            i = 0
            ' -1 marks a null member code or a null participation, so the later loops can tell
            ' missing data from a real value.
            For Each Dr In Dt.Rows
                If IsDBNull(Dr("CodColegiado")) = False Then
                    vCodCol = Dr("CodColegiado")
                    acolegiado(i) = vCodCol
                Else
                    acolegiado(i) = -1
                End If
                If IsDBNull(Dr("participacion")) = False Then
                    vPart = Dr("participacion")
                    part(i) = vPart
                Else
                    part(i) = -1
                End If
                i = i + 1
            Next

            'Paso a paso de colegiados
            For i = 0 To NumReg - 1

                ' A null member gets an empty official number and is not exported. Otherwise the
                ' member is copied through exportar_colegiados before the links are rebuilt, so it
                ' exists on cnExtranet when its code is looked up there.
                If acolegiado(i) = -1 Then
                    asociedad(i) = ""
                Else

                    'Lectura de cada colegiado-----------
                    sNumeroColegiado = fccolegiadooficial((acolegiado(i)))

                    ' Esta rutina realmente lee el COLEGIADO
                    exportar_colegiados("Select * from colegiados where ccolegiadooficial='" & Replace(sNumeroColegiado, "'", "''") & "'")

                    asociedad(i) = sNumeroColegiado

                End If
            Next

            'COLEGIADOS- SOCIEDAD
            '-------------
            'Socidades EN la ubicación nueva destino
            vCodSciInterno = fCodigoColegiadoInterno_Cloud(codSociedad)

            'DEsmontar los colegiados
            For i = 0 To NumReg - 1

                If asociedad(i) <> "" Then
                    '"COLEGIADOS" del área nueva
                    sNumeroColegiado = asociedad(i)

                    ' The member's code is looked up again in the cnExtranet numbering, because
                    ' the links must point to target codes and not to source codes.
                    vCodCol = fCodigoColegiadoInterno_Cloud(sNumeroColegiado)
                    vColegiadoInt(i) = vCodCol

                End If


            Next

            'ACTUALIZAR LA TABLA SOCIEDADCOLEGIADOS
            SQL = "delete from SOCIEDADCOLEGIADOS where CodSociedad='" & vCodSciInterno & "'"
            ' The links are replaced as a whole: every existing row for the sociedad is deleted
            ' before the inserts.
            LanzarSQL(SQL, "cnExtranet")
            ' Every slot from 0 to NumReg-1 is inserted. A slot whose member was null still has
            ' vColegiadoInt 0 and participation -1, and is inserted with those values.
            For i = 0 To NumReg - 1
                vCodCol = vColegiadoInt(i)
                vPart = part(i)
                SQL = "INSERT INTO SOCIEDADCOLEGIADOS (CodSociedad,CodColegiado,participacion)VALUES ('" & vCodSciInterno & "','" & vCodCol & "','" & vPart & "')"
                ' NumReg2 counts the inserts whose LanzarSQL result is zero or more. It is not
                ' returned.
                If LanzarSQL(SQL, "cnExtranet") >= 0 Then
                    NumReg2 = NumReg2 + 1
                End If


            Next
            ' This is set only after the delete and every insert have run.
            exportar_colegiados_Sociedad = True
            Dt = Nothing
            CMD = Nothing
        Catch ex As Exception
            ' Any exception is logged and gives False. Links already deleted or inserted by then
            ' stay as they are.
            AlmacenarERROR("Incidencia-xx", ex.Message, "fcolegiados - Exportar Sociedad a GalvatorCloud", False)
            exportar_colegiados_Sociedad = False
        End Try


    End Function


End Module

' Builds one member's record as a sequence of XML fragments, reading the colegiados row for the
' given code and handing each fragment to F_IntroVectorString with the ByRef vecString array. The
' fragments go out in a fixed order: personal data, the two address blocks, contact details, the
' professional situation and membership status, and the credentials. After these come the enabling
' qualifications, incompatibility, disqualification, data-sharing consent, liability insurance and
' social-welfare regime. Missing or invalid data that makes the record incomplete is added to
' vErrores, and softer issues, such as a defaulted year, go to vAviso. A second, parameterised
' query on cnExtranet supplies the login and password. All other lookups use the cn connection
' directly or through funcionesGenerales.LanzarSQL_String.
Imports syveZo.variables
Imports System.Data.SqlClient
Imports System.Web.HttpUtility
Imports System.Net.IPAddress
Imports System.Data.SqlTypes

Partial Module funcionesAgentes

    ''' <summary>
    ''' Returns True once at least one row has been processed to the end without an exception, even
    ''' if vErrores or vAviso gained entries, so callers must inspect those arrays themselves. With
    ''' no matching row the loop never runs, Resul keeps its default False, and vecString is left as
    ''' the caller passed it. vErrores and vAviso must already be dimensioned, because every append
    ''' calls UBound on them first. An undimensioned array makes UBound throw, which lands in the
    ''' Catch and returns False.
    ''' </summary>
    Public Function Vu_MaquetarColegiadosWS(ByVal CODIGO As Long, ByRef vecString() As String, ByRef vErrores() As String, ByRef vAviso() As String) As Boolean

        Dim cmd As New SqlCommand
        Dim dt As New DataTable
        Dim sql As String
        Dim Resul As Boolean

        Try

            ' CODIGO is a Long, so the concatenated text holds only its decimal form. Every column
            ' is selected because the loop below reads dozens of them by name, and any column
            ' missing from the result would throw and end in the Catch.
            sql = "Select * from colegiados where ccolegiado=" & CODIGO
            cmd = New SqlCommand(sql, cn)

            ' Load drains the reader into the DataTable, so the rows can be walked while further
            ' commands, such as the extranet lookup, run against other connections.
            dt.Load(cmd.ExecuteReader())

            For Each row As DataRow In dt.Rows
                ' Resizing to a single element discards whatever vecString held. With several
                ' matching rows only the last row's fragments would survive, while vErrores and
                ' vAviso keep growing across rows.
                ReDim vecString(0)
                vecString(0) = "<persona>"

                'Comprobar Colegiado principal
                Dim Codcolegiado As Long
                Codcolegiado = row!cColegiado
                Dim letra_nif As String

                ' Only the first character of the trimmed DNI, upper-cased, is kept. For example,
                ' "x1234567L" gives "X" and "12345678Z" gives "1".
                If Not IsDBNull(row!DNI) Then
                    letra_nif = UCase(Mid(Trim(row!DNI), 1, 1))
                End If

                ' A leading letter marks the document as NIE, and a leading digit or a null DNI
                ' marks it as NIF. When DNI is null, letra_nif stays Nothing, which Like treats as
                ' an empty string, and an empty string never matches "[A-Z]".
                If letra_nif Like "[A-Z]" Then
                    F_IntroVectorString(vecString, "<tipo_documento>NIE</tipo_documento>")
                Else
                    F_IntroVectorString(vecString, "<tipo_documento>NIF</tipo_documento>")
                End If

                ' The nif element is written in every case: with the trimmed DNI when present, or
                ' as an empty element when DNI is null. No error is recorded for a missing DNI.
                Dim nif As String = "<nif/>"
                If Not IsDBNull(row!DNI) Then
                    nif = "<nif>" & Trim(row!DNI) & "</nif>"
                End If

                F_IntroVectorString(vecString, nif)

                Dim apellidos As String = "<apellidos/>"
                If Not IsDBNull(row!vuApellidos) Then
                    apellidos = "<apellidos>" & System.Security.SecurityElement.Escape(Trim(row!vuApellidos)) & "</apellidos>"
                Else
                    ' Each error append grows the array by one with ReDim Preserve and writes into
                    ' the new last slot. The fragment is still passed on as an empty element, so
                    ' the XML structure stays complete even when the data is not.
                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    vErrores(UBound(vErrores)) = "Colegiado " & row!cColegiadoOficial & " no tiene asignado el apellido en su ficha VENTANILLA UNICA"
                End If

                F_IntroVectorString(vecString, apellidos)

                Dim nombre As String = "<nombre/>"
                If Not IsDBNull(row!vuNombre) Then
                    ' Surname and name go through SecurityElement.Escape, so characters such as &,
                    ' < and > in them become XML entities instead of breaking the fragment.
                    nombre = "<nombre>" & System.Security.SecurityElement.Escape(Trim(row!vuNombre)) & "</nombre>"
                Else
                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    vErrores(UBound(vErrores)) = "Colegiado " & row!cColegiadoOficial & " no tiene asignado el nombre en su ficha VENTANILLA UNICA"
                End If

                F_IntroVectorString(vecString, nombre)


                ' Unlike most fields, a missing or unparsable birth date produces an empty string
                ' rather than an empty element, so no f_nacimiento tag is written at all. The two
                ' error messages distinguish a null date from one that the conversion rejected.
                Dim fechaNaci As String = ""
                If Not IsDBNull(row!fechanacimiento) Then
                    Dim NOFE As String

                    NOFE = Funcion_XsdDateTime(Trim(row!fechanacimiento))

                    ' Funcion_XsdDateTime is treated as returning the literal "Error" when it
                    ' cannot convert the value. Every date conversion in this method is checked
                    ' against that same marker.
                    If Not NOFE = "Error" Then
                        fechaNaci = "<f_nacimiento>" & NOFE & "</f_nacimiento>"
                    Else
                        ReDim Preserve vErrores(UBound(vErrores) + 1)
                        vErrores(UBound(vErrores)) = "Colegiado " & row!cColegiadoOficial & " no tiene asignada fecha de Nacimiento válida"
                    End If

                Else
                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    vErrores(UBound(vErrores)) = "Colegiado " & row!cColegiadoOficial & " no tiene asignada fecha de Nacimiento"
                End If
                F_IntroVectorString(vecString, fechaNaci)

                Dim lugar_nacimiento As String = "<lugar_nacimiento/>"
                If Not IsDBNull(row!Cnaturalde_poblacion) Then
                    lugar_nacimiento = "<lugar_nacimiento>" & Trim(row!Cnaturalde_poblacion) & "</lugar_nacimiento>"
                End If
                F_IntroVectorString(vecString, lugar_nacimiento)

                Dim cod_provincia_nacimiento As String = "<cod_provincia_nacimiento/>"
                If Not IsDBNull(row!naturalde_cp) Then
                    ' Only the first two characters of the trimmed birthplace postcode are kept as
                    ' the province code. For example, "28013" gives "28".
                    cod_provincia_nacimiento = "<cod_provincia_nacimiento>" & Mid(Trim(row!naturalde_cp), 1, 2) & "</cod_provincia_nacimiento>"
                End If
                F_IntroVectorString(vecString, cod_provincia_nacimiento)

                Dim desc_provincia_nacimiento As String = "<desc_provincia_nacimiento/>"
                If Not IsDBNull(row!Cnaturalde_provincia) Then
                    desc_provincia_nacimiento = "<desc_provincia_nacimiento>" & Trim(row!Cnaturalde_provincia) & "</desc_provincia_nacimiento>"
                End If
                F_IntroVectorString(vecString, desc_provincia_nacimiento)

                ' The birth country is always written as ES, whatever the other birth fields
                ' contain.
                F_IntroVectorString(vecString, "<cod_pais_nacimiento>ES</cod_pais_nacimiento>")

                Dim sexo As String = "<cod_sexo/>"
                If Not IsDBNull(row!SEXO) Then
                    ' The sex value is upper-cased before comparison, so "hombre" and "m" both
                    ' give M, and "mujer" and "f" both give F. Any other non-null value records an
                    ' error and falls back to the empty element.
                    sexo = UCase(row!SEXO)

                    If sexo = "HOMBRE" Or sexo = "M" Then
                        sexo = "<cod_sexo>M</cod_sexo>"
                    ElseIf sexo = "MUJER" Or sexo = "F" Then
                        sexo = "<cod_sexo>F</cod_sexo>"
                    Else
                        ReDim Preserve vErrores(UBound(vErrores) + 1)
                        vErrores(UBound(vErrores)) = "Colegiado " & row!cColegiadoOficial & " no tiene asignado un código de sexo valido"
                        sexo = "<cod_sexo/>"
                    End If
                Else
                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    vErrores(UBound(vErrores)) = "Colegiado " & row!cColegiadoOficial & " no tiene asignado un código de sexo"
                End If
                F_IntroVectorString(vecString, sexo)

                ' The correspondence and fiscal addresses are built in parallel from the same
                ' columns, with the same lines in the same order. Only their outer tag names
                ' differ. pueblo and posi hold the town and postcode for the municipality lookup
                ' further down.
                Dim direccion_correspondencia As String = ""
                Dim direccion_fiscal As String = ""
                Dim pr As String = ""
                Dim pueblo As String = ""
                Dim mun As String = "000"
                Dim posi As String = ""

                direccion_correspondencia = "<direccion_correspondencia>"
                ' The street type is always CL. Only the street name comes from the row.
                direccion_correspondencia = direccion_correspondencia & vbCrLf & "<cod_tipo_via>CL</cod_tipo_via>"

                direccion_fiscal = "<direccion_fiscal>"
                direccion_fiscal = direccion_fiscal & vbCrLf & "<cod_tipo_via>CL</cod_tipo_via>"

                If Not IsDBNull(row!vuDomicilio) Then
                    direccion_correspondencia = direccion_correspondencia & vbCrLf & "<nom_via>" & System.Security.SecurityElement.Escape(Trim(row!vuDomicilio)) & "</nom_via>"
                    direccion_fiscal = direccion_fiscal & vbCrLf & "<nom_via>" & System.Security.SecurityElement.Escape(Trim(row!vuDomicilio)) & "</nom_via>"
                Else
                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    vErrores(UBound(vErrores)) = "Colegiado " & row!cColegiadoOficial & " no tiene asignado el DOMICILIO"
                    direccion_correspondencia = direccion_correspondencia & vbCrLf & "<nom_via/>"
                    direccion_fiscal = direccion_fiscal & vbCrLf & "<nom_via/>"
                End If


                If Not IsDBNull(row!vuCP) Then
                    direccion_correspondencia = direccion_correspondencia & vbCrLf & "<cod_postal>" & Trim(row!vuCP) & "</cod_postal>"
                    direccion_fiscal = direccion_fiscal & vbCrLf & "<cod_postal>" & Trim(row!vuCP) & "</cod_postal>"
                    ' The trimmed postcode is kept in posi, both for the municipality and province
                    ' lookup and for the province fallback.
                    posi = Trim(row!vuCP)
                Else
                    direccion_correspondencia = direccion_correspondencia & vbCrLf & "<cod_postal/>"
                    direccion_fiscal = direccion_fiscal & vbCrLf & "<cod_postal/>"
                End If
                If Not IsDBNull(row!vupoblacion) Then
                    direccion_correspondencia = direccion_correspondencia & vbCrLf & "<poblacion>" & Trim(row!vupoblacion) & "</poblacion>"
                    direccion_fiscal = direccion_fiscal & vbCrLf & "<poblacion>" & Trim(row!vupoblacion) & "</poblacion>"
                    pueblo = Trim(row!vupoblacion)
                Else
                    direccion_correspondencia = direccion_correspondencia & vbCrLf & "<poblacion/>"
                    direccion_fiscal = direccion_fiscal & vbCrLf & "<poblacion/>"
                End If

                ' The pueblos table is consulted only when both town and postcode are present. If
                ' either is missing, empty municipality and province elements are written and an
                ' error is recorded.
                If pueblo <> "" And posi <> "" Then
                    ' Single quotes in the postcode and town are doubled so that values such as
                    ' "L'Hospitalet" still form valid SQL literals. The code treats the text
                    ' "NULL" returned by LanzarSQL_String as meaning no value was found.
                    mun = funcionesGenerales.LanzarSQL_String("Select codigo_municipio FROM pueblos WHERE CP='" & Replace(posi, "'", "''") & "' AND POBLACION='" & Replace(pueblo, "'", "''") & "'", "cn")
                    If mun <> "NULL" Then
                        ' Only the first three characters of the looked-up municipality code are
                        ' written. For example, "12345" would give "123". When the lookup yields
                        ' "NULL", the fixed value 000 is written instead.
                        direccion_correspondencia = direccion_correspondencia & vbCrLf & "<cod_municipio>" & Mid(mun, 1, 3) & "</cod_municipio>"
                        direccion_fiscal = direccion_fiscal & vbCrLf & "<cod_municipio>" & Mid(mun, 1, 3) & "</cod_municipio>"
                    Else
                        direccion_correspondencia = direccion_correspondencia & vbCrLf & "<cod_municipio>000</cod_municipio>"
                        direccion_fiscal = direccion_fiscal & vbCrLf & "<cod_municipio>000</cod_municipio>"
                    End If

                    ' The same WHERE clause is run a second time to fetch the province code from
                    ' the same pueblos row.
                    pr = funcionesGenerales.LanzarSQL_String("Select codigo_provincia FROM pueblos WHERE CP='" & Replace(posi, "'", "''") & "' AND POBLACION='" & Replace(pueblo, "'", "''") & "'", "cn")
                    If pr <> "NULL" Then
                        direccion_correspondencia = direccion_correspondencia & vbCrLf & "<cod_provincia>" & pr & "</cod_provincia>"
                        direccion_fiscal = direccion_fiscal & vbCrLf & "<cod_provincia>" & pr & "</cod_provincia>"
                    Else
                        ' When the lookup finds no province, the first two digits of the postcode
                        ' are used instead. For example, postcode "18001" gives province "18".
                        pr = Mid(posi, 1, 2)
                        direccion_correspondencia = direccion_correspondencia & vbCrLf & "<cod_provincia>" & pr & "</cod_provincia>"
                        direccion_fiscal = direccion_fiscal & vbCrLf & "<cod_provincia>" & pr & "</cod_provincia>"
                    End If
                Else
                    direccion_correspondencia = direccion_correspondencia & vbCrLf & "<cod_municipio/>"
                    direccion_correspondencia = direccion_correspondencia & vbCrLf & "<cod_provincia/>"
                    direccion_fiscal = direccion_fiscal & vbCrLf & "<cod_municipio/>"
                    direccion_fiscal = direccion_fiscal & vbCrLf & "<cod_provincia/>"
                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    vErrores(UBound(vErrores)) = "Colegiado " & row!cColegiadoOficial & " no tiene asignado codigo de poblacion correcto"
                End If

                If Not IsDBNull(row!vuprovincia) Then
                    direccion_correspondencia = direccion_correspondencia & vbCrLf & "<desc_provincia>" & Trim(row!vuprovincia) & "</desc_provincia>"
                    direccion_fiscal = direccion_fiscal & vbCrLf & "<desc_provincia>" & Trim(row!vuprovincia) & "</desc_provincia>"
                Else
                    direccion_correspondencia = direccion_correspondencia & vbCrLf & "<desc_provincia/>"
                    direccion_fiscal = direccion_fiscal & vbCrLf & "<desc_provincia/>"

                End If
                ' Both address blocks always end with country ES before they are closed. The
                ' correspondence block is passed on first and the fiscal block second.
                direccion_correspondencia = direccion_correspondencia & vbCrLf & "<cod_pais>ES</cod_pais>"
                direccion_correspondencia = direccion_correspondencia & vbCrLf & "</direccion_correspondencia>"
                direccion_fiscal = direccion_fiscal & vbCrLf & "<cod_pais>ES</cod_pais>"
                direccion_fiscal = direccion_fiscal & vbCrLf & "</direccion_fiscal>"

                F_IntroVectorString(vecString, direccion_correspondencia)
                F_IntroVectorString(vecString, direccion_fiscal)

                '----------------------------------------------------------------------------
                'FORMA DE TRABAJO CONSEJO PIDE EL TELEFONO HAY QUE VALIDAR EL DATO CDESEA EXHIBIRLO
                '----------------------------------------------------------------------------
                Dim TeleProfe, MovilNo1, Fax, Correo, WidSN As String
                ' Each c-flag records whether its contact value was actually written. The
                ' cesion_datos block further down reuses these flags, so they must be set here
                ' before that block runs.
                Dim cTeleProfe, cMovilNo1, cFax, cCorreo, cWidSN As Boolean
                cTeleProfe = False
                TeleProfe = "<telefono_profesional/>"
                ' Every contact field follows the same two-step rule: its vucddatos_ consent
                ' column must be non-null and True, and the value column itself must be non-null.
                ' For example, consent True with a null vuTelefono1 still gives the empty element,
                ' and cTeleProfe stays False.
                If Not IsDBNull(row!vucddatos_Telefono) Then
                    Dim Sicoge As Boolean
                    Sicoge = row!vucddatos_Telefono
                    If Sicoge = True Then
                        If Not IsDBNull(row!vuTelefono1) Then
                            TeleProfe = "<telefono_profesional>" & Trim(row!vuTelefono1) & "</telefono_profesional>"
                            cTeleProfe = True
                        End If
                    End If
                End If
                F_IntroVectorString(vecString, TeleProfe)
                '------------------------------------------------------------------------------------
                cMovilNo1 = False
                MovilNo1 = "<telefono_movil_1/>"
                If Not IsDBNull(row!vucddatos_Movil) Then
                    Dim Sicoge As Boolean
                    Sicoge = row!vucddatos_Movil
                    If Sicoge = True Then
                        If Not IsDBNull(row!vuTelefono2) Then
                            MovilNo1 = "<telefono_movil_1>" & Trim(row!vuTelefono2) & "</telefono_movil_1>"
                            cMovilNo1 = True
                        End If
                    End If
                End If
                F_IntroVectorString(vecString, MovilNo1)
                '----------------------------------------------------------------------
                cFax = False
                Fax = "<fax/>"
                If Not IsDBNull(row!vucddatos_Fax) Then
                    Dim Sicoge As Boolean
                    Sicoge = row!vucddatos_Fax
                    If Sicoge = True Then
                        If Not IsDBNull(row!vuFax) Then
                            Fax = "<fax>" & Trim(row!vuFax) & "</fax>"
                            cFax = True
                        End If
                    End If
                End If
                F_IntroVectorString(vecString, Fax)
                '----------------------------------------------------------------------
                cCorreo = False
                Correo = "<email/>"
                If Not IsDBNull(row!vucddatos_Email) Then
                    Dim Sicoge As Boolean
                    Sicoge = row!vucddatos_Email
                    If Sicoge = True Then
                        If Not IsDBNull(row!vuEmail) Then
                            Correo = "<email>" & Trim(row!vuEmail) & "</email>"
                            cCorreo = True
                        End If
                    End If
                End If
                F_IntroVectorString(vecString, Correo)
                '-------------------------------------------------------------------------------
                cWidSN = False
                WidSN = "<url/>"
                If Not IsDBNull(row!vucddatos_URL) Then
                    Dim Sicoge As Boolean
                    Sicoge = row!vucddatos_URL
                    If Sicoge = True Then
                        If Not IsDBNull(row!vuWEB) Then
                            WidSN = "<url>" & System.Security.SecurityElement.Escape(Trim(row!vuWEB)) & "</url>"
                            cWidSN = True
                        End If
                    End If
                End If
                F_IntroVectorString(vecString, WidSN)
                '-------------------------------------------------------------------------------
                F_IntroVectorString(vecString, "<cuenta_banco/>")
                '--------------------------------------------------------------------------------------------
                'Aquí acaba persona.. y empiezan datos colegiales
                '-------------------------------------------------------------------------------------------
                F_IntroVectorString(vecString, "</persona>")
                F_IntroVectorString(vecString, "<datos_colegiales>")

                Dim situaprofesional As String = ""
                ' The first true flag wins, in the order FU, AS, LI, OT. None true gives an empty
                ' element. A null flag counts as false.
                If Not IsDBNull(row!cfuncionario) AndAlso row!cfuncionario Then
                    situaprofesional = "FU"
                ElseIf Not IsDBNull(row!casalariado) AndAlso row!casalariado Then
                    situaprofesional = "AS"
                ElseIf Not IsDBNull(row!cliberal) AndAlso row!cliberal Then
                    situaprofesional = "LI"
                ElseIf Not IsDBNull(row!cotros) AndAlso row!cotros Then
                    situaprofesional = "OT"
                End If

                If situaprofesional <> "" Then
                    situaprofesional = "<cod_situacion_profesional>" & situaprofesional & "</cod_situacion_profesional>"
                Else
                    situaprofesional = "<cod_situacion_profesional/>"
                End If
                F_IntroVectorString(vecString, situaprofesional)

                F_IntroVectorString(vecString, "<cod_colegio_residencia>" & F_CodigoColegio() & "</cod_colegio_residencia>")
                'Coponer numero colegiado completo
                F_IntroVectorString(vecString, "<num_colegiado>" & row!cColegiadoOficial & "</num_colegiado>")

                ' A non-null SITUACION equal to ALTA in any letter case gives true. Any other
                ' non-null value gives false and, when fechabaja parses as a date, prepares an
                ' f_baja element. A null SITUACION gives the empty alta element and no f_baja.
                Dim baja As String = "<alta/>"
                Dim f_baja As String = ""

                If Not IsDBNull(row!SITUACION) Then
                    If UCase(row!SITUACION) = "ALTA" Then
                        baja = "<alta>true</alta>"
                    Else
                        baja = "<alta>false</alta>"
                        If IsDate(row!fechabaja) Then
                            f_baja = "<f_baja>" & Funcion_XsdDateTime(row!fechabaja) & "</f_baja>"
                        End If
                    End If
                End If
                F_IntroVectorString(vecString, baja)

                Dim f_primera_colegiacion As String = ""
                ' The first-membership date is left out entirely, not written empty, when the
                ' column does not parse as a date.
                If IsDate(row!cFechaPrimeraColegiacion) Then
                    f_primera_colegiacion = "<f_primera_colegiacion>" & Funcion_XsdDateTime(row!cFechaPrimeraColegiacion) & "</f_primera_colegiacion>"

                End If
                If Not f_primera_colegiacion = "" Then
                    F_IntroVectorString(vecString, f_primera_colegiacion)
                End If

                Dim Ejerciente As Boolean = False

                ' The empty Then branch means a member with a prepared leaving date is always
                ' reported as not practising, whatever cEjerciente says. The practising status is
                ' checked only when no f_baja exists.
                If Not f_baja = "" Then

                Else
                    If Not IsDBNull(row!cEjerciente) Then
                        If UCase(row!cEjerciente) = "EJERCIENTE" Then
                            Ejerciente = True
                        End If
                    End If
                End If

                ' Boolean.ToString gives "True" or "False", and lowering it gives the lowercase
                ' true or false form used in the other boolean elements.
                F_IntroVectorString(vecString, "<ejerciente>" & LCase(Ejerciente.ToString) & "</ejerciente>")

                ' The leaving date is written after ejerciente, so the element order is alta,
                ' first-membership date, ejerciente, then f_baja.
                If Not f_baja = "" Then
                    F_IntroVectorString(vecString, f_baja)

                End If

                F_IntroVectorString(vecString, "</datos_colegiales>")
                F_IntroVectorString(vecString, "<datos_acreditacion>")

                Dim cmdLoginCW As New SqlCommand
                Dim dtLoginCW As New DataTable
                Dim login As String
                Dim password As String
                Dim UsuarioColeCW As String
                Dim PasswordColeCW As String

                ' By default the login is the raw DNI and the password is the official member
                ' number. Both are replaced below only when the extranet row supplies non-empty
                ' values.
                login = "<login>" & row!DNI & "</login>"
                UsuarioColeCW = ""
                password = "<password>" & row!cColegiadoOficial & "</password>"
                PasswordColeCW = ""

                'Coger login y password de la BBDD en 2 pasos
                'Paso1 coger login y password de la BBDD externa 
                sql = "Select * From Colegiados WHERE CColegiadoOficial=@cColegiadoOficial"

                ' This lookup runs on cnExtranet with a bound parameter. The member number is
                ' concatenated onto an empty string first, so a null becomes an empty string
                ' rather than a DBNull.
                cmdLoginCW = New SqlCommand(sql, cnExtranet)
                cmdLoginCW.Parameters.AddWithValue("@cColegiadoOficial", CStr("" & row!cColegiadoOficial))

                dtLoginCW.Load(cmdLoginCW.ExecuteReader())

                If dtLoginCW.Rows.Count > 0 Then
                    ' If several extranet rows match, each non-null Usuario or clave overwrites
                    ' the previous one, so the last such value wins.
                    For Each rowLoginCW As DataRow In dtLoginCW.Rows
                        If Not IsDBNull(rowLoginCW!Usuario) Then
                            UsuarioColeCW = Trim(rowLoginCW!Usuario)
                        End If
                        If Not IsDBNull(rowLoginCW!clave) Then
                            PasswordColeCW = Trim(rowLoginCW!clave)
                        End If
                    Next

                End If
                cmdLoginCW = Nothing
                dtLoginCW = Nothing

                If UsuarioColeCW <> "" Then
                    login = "<login>" & UsuarioColeCW & "</login>"
                End If
                ' Only an extranet password goes through funcionesGenerales.Encriptar and is then
                ' lower-cased. The default password from the member number is written unchanged.
                If PasswordColeCW <> "" Then
                    PasswordColeCW = LCase(funcionesGenerales.Encriptar(PasswordColeCW))
                    password = "<password>" & PasswordColeCW & "</password>"
                End If

                F_IntroVectorString(vecString, login)
                F_IntroVectorString(vecString, password)
                ' The failure counter is always written as 0.
                F_IntroVectorString(vecString, "<num_fallos>0</num_fallos>")
                F_IntroVectorString(vecString, "</datos_acreditacion>")

                ' Each flag below stands for one qualification block. vuAparejador sets
                ' Grado_Arquitectura, vuArquitectoTecnico sets Grado_Ct, and
                ' vuIngenieroEdificacion sets Inge_T. vutitulacion1 to 5 set Grado_Inge, Inge_D,
                ' Escuela1, Escuela2 and Escuela3. Any true column also sets Codigo_titulacion,
                ' which decides between a populated list and an error.
                Dim Inge_T As Boolean = False
                Dim Inge_D As Boolean = False
                Dim Grado_Arquitectura As Boolean = False
                Dim Grado_Ct As Boolean = False
                Dim Escuela1 As Boolean = False
                Dim Escuela2 As Boolean = False
                Dim Escuela3 As Boolean
                Dim Codigo_titulacion As Boolean = False
                Dim cod_escuela As String = "00"
                Dim Grado_Inge As Boolean = False
                ' MUJER or F sets this, matching the values accepted by the cod_sexo check above.
                Dim Mujer As Boolean = False

                If Not IsDBNull(row!SEXO) Then
                    If UCase(row!SEXO) = "MUJER" Or UCase(row!SEXO) = "F" Then
                        Mujer = True
                    End If
                End If

                If Not IsDBNull(row!vuAparejador) Then
                    If row!vuAparejador Then
                        Codigo_titulacion = True
                        Grado_Arquitectura = True
                    End If
                End If
                If Not IsDBNull(row!vuArquitectoTecnico) Then
                    If row!vuArquitectoTecnico Then
                        Codigo_titulacion = True
                        Grado_Ct = True
                    End If
                End If
                If Not IsDBNull(row!vuIngenieroEdificacion) Then
                    If row!vuIngenieroEdificacion Then
                        Codigo_titulacion = True
                        Inge_T = True
                    End If
                End If


                If Not IsDBNull(row!vutitulacion1) Then
                    If row!vutitulacion1 Then
                        Codigo_titulacion = True
                        Grado_Inge = True
                    End If
                End If
                If Not IsDBNull(row!vutitulacion2) Then
                    If row!vutitulacion2 Then
                        Codigo_titulacion = True
                        Inge_D = True
                    End If
                End If

                If Not IsDBNull(row!vutitulacion3) Then
                    If row!vutitulacion3 Then
                        Codigo_titulacion = True
                        Escuela1 = True
                    End If
                End If
                If Not IsDBNull(row!vutitulacion4) Then
                    If row!vutitulacion4 Then
                        Codigo_titulacion = True
                        Escuela2 = True
                    End If
                End If

                If Not IsDBNull(row!vutitulacion5) Then
                    If row!vutitulacion5 Then
                        Codigo_titulacion = True
                        Escuela3 = True
                    End If
                End If


                ' The blocks are written in a fixed order, AP, AT or AA, IN or IE, GE, GC, EU, EX,
                ' GR, one for each flag set, so a member may get several. Each block holds
                ' cod_titulacion, cod_escuela and anyo_terminacion.
                If Codigo_titulacion = True Then
                    F_IntroVectorString(vecString, "<lista_titulaciones_habilitantes>")

                    If Grado_Arquitectura = True Then
                        F_IntroVectorString(vecString, "<TitulacionHabilitante>")
                        F_IntroVectorString(vecString, "<cod_titulacion>AP</cod_titulacion>")

                        ' cod_escuela is reassigned in both branches of every block, so no school
                        ' code carries over from an earlier block. validar_Cod_Escuela is applied
                        ' only to non-null values, and null gives 00.
                        If Not IsDBNull(row!Escuela01) Then
                            cod_escuela = validar_Cod_Escuela(row!Escuela01)
                        Else
                            cod_escuela = "00"
                        End If
                        F_IntroVectorString(vecString, "<cod_escuela>" & cod_escuela & "</cod_escuela>")
                        ' Only the year of the end date is written. For example, a date of
                        ' 30/06/2010 gives 2010. A missing date gives 1900 and a warning, not an
                        ' error.
                        If IsDate(row!cFechaFinTitulacion0) Then
                            F_IntroVectorString(vecString, "<anyo_terminacion>" & Year(row!cFechaFinTitulacion0) & "</anyo_terminacion>")
                        Else
                            ReDim Preserve vAviso(UBound(vAviso) + 1)
                            vAviso(UBound(vAviso)) = "Colegiado " & row!cColegiadoOficial & " no tiene el año de terminación de carrera, por defecto se le ha puesto 1900"
                            F_IntroVectorString(vecString, "<anyo_terminacion>1900</anyo_terminacion>")
                        End If
                        F_IntroVectorString(vecString, "</TitulacionHabilitante>")

                    End If

                    If Grado_Ct = True Then
                        F_IntroVectorString(vecString, "<TitulacionHabilitante>")
                        ' Mujer, set from the SEXO column above, chooses between the two codes of
                        ' this qualification: AT for women, AA otherwise. The IN and IE block
                        ' below follows the same rule.
                        If Mujer = True Then
                            F_IntroVectorString(vecString, "<cod_titulacion>AT</cod_titulacion>")
                        Else
                            F_IntroVectorString(vecString, "<cod_titulacion>AA</cod_titulacion>")
                        End If
                        If Not IsDBNull(row!Escuela02) Then
                            cod_escuela = validar_Cod_Escuela(row!Escuela02)
                        Else
                            cod_escuela = "00"
                        End If
                        F_IntroVectorString(vecString, "<cod_escuela>" & cod_escuela & "</cod_escuela>")
                        If IsDate(row!cFechaFinTitulacion1) Then
                            F_IntroVectorString(vecString, "<anyo_terminacion>" & Year(row!cFechaFinTitulacion1) & "</anyo_terminacion>")
                        Else
                            ReDim Preserve vAviso(UBound(vAviso) + 1)
                            vAviso(UBound(vAviso)) = "Colegiado " & row!cColegiadoOficial & " no tiene el año de terminación de carrera, por defecto se le ha puesto 1900"
                            F_IntroVectorString(vecString, "<anyo_terminacion>1900</anyo_terminacion>")
                        End If
                        F_IntroVectorString(vecString, "</TitulacionHabilitante>")

                    End If

                    If Inge_T = True Then
                        F_IntroVectorString(vecString, "<TitulacionHabilitante>")
                        If Mujer = True Then
                            F_IntroVectorString(vecString, "<cod_titulacion>IN</cod_titulacion>")
                        Else
                            F_IntroVectorString(vecString, "<cod_titulacion>IE</cod_titulacion>")
                        End If
                        If Not IsDBNull(row!Escuela03) Then
                            cod_escuela = validar_Cod_Escuela(row!Escuela03)
                        Else
                            cod_escuela = "00"
                        End If
                        F_IntroVectorString(vecString, "<cod_escuela>" & cod_escuela & "</cod_escuela>")
                        If IsDate(row!cFechaFinTitulacion2) Then
                            F_IntroVectorString(vecString, "<anyo_terminacion>" & Year(row!cFechaFinTitulacion2) & "</anyo_terminacion>")
                        Else
                            ReDim Preserve vAviso(UBound(vAviso) + 1)
                            vAviso(UBound(vAviso)) = "Colegiado " & row!cColegiadoOficial & " no tiene el año de terminación de carrera, por defecto se le ha puesto 1900"
                            F_IntroVectorString(vecString, "<anyo_terminacion>1900</anyo_terminacion>")
                        End If
                        F_IntroVectorString(vecString, "</TitulacionHabilitante>")

                    End If

                    If Grado_Inge = True Then
                        F_IntroVectorString(vecString, "<TitulacionHabilitante>")

                        F_IntroVectorString(vecString, "<cod_titulacion>GE</cod_titulacion>")
                        ' From this block on, the school and year columns shift: Escuela04 to
                        ' Escuela08 pair with vufechatitulacion1 to vufechatitulacion5. The first
                        ' three blocks use cFechaFinTitulacion0 to 2 instead.
                        If Not IsDBNull(row!Escuela04) Then
                            cod_escuela = validar_Cod_Escuela(row!Escuela04)
                        Else
                            cod_escuela = "00"
                        End If
                        F_IntroVectorString(vecString, "<cod_escuela>" & cod_escuela & "</cod_escuela>")
                        If IsDate(row!vufechatitulacion1) Then
                            F_IntroVectorString(vecString, "<anyo_terminacion>" & Year(row!vufechatitulacion1) & "</anyo_terminacion>")
                        Else
                            ReDim Preserve vAviso(UBound(vAviso) + 1)
                            vAviso(UBound(vAviso)) = "Colegiado " & row!cColegiadoOficial & " no tiene el año de terminación de carrera, por defecto se le ha puesto 1900"
                            F_IntroVectorString(vecString, "<anyo_terminacion>1900</anyo_terminacion>")
                        End If

                        F_IntroVectorString(vecString, "</TitulacionHabilitante>")

                    End If

                    If Inge_D = True Then
                        F_IntroVectorString(vecString, "<TitulacionHabilitante>")

                        F_IntroVectorString(vecString, "<cod_titulacion>GC</cod_titulacion>")
                        If Not IsDBNull(row!Escuela05) Then
                            cod_escuela = validar_Cod_Escuela(row!Escuela05)
                        Else
                            cod_escuela = "00"
                        End If
                        F_IntroVectorString(vecString, "<cod_escuela>" & cod_escuela & "</cod_escuela>")
                        If IsDate(row!vufechatitulacion2) Then
                            F_IntroVectorString(vecString, "<anyo_terminacion>" & Year(row!vufechatitulacion2) & "</anyo_terminacion>")
                        Else
                            ReDim Preserve vAviso(UBound(vAviso) + 1)
                            vAviso(UBound(vAviso)) = "Colegiado " & row!cColegiadoOficial & " no tiene el año de terminación de carrera, por defecto se le ha puesto 1900"
                            F_IntroVectorString(vecString, "<anyo_terminacion>1900</anyo_terminacion>")
                        End If

                        F_IntroVectorString(vecString, "</TitulacionHabilitante>")

                    End If

                    If Escuela1 = True Then
                        F_IntroVectorString(vecString, "<TitulacionHabilitante>")

                        F_IntroVectorString(vecString, "<cod_titulacion>EU</cod_titulacion>")
                        If Not IsDBNull(row!Escuela06) Then
                            cod_escuela = validar_Cod_Escuela(row!Escuela06)
                        Else
                            cod_escuela = "00"
                        End If
                        F_IntroVectorString(vecString, "<cod_escuela>" & cod_escuela & "</cod_escuela>")
                        If IsDate(row!vufechatitulacion3) Then
                            F_IntroVectorString(vecString, "<anyo_terminacion>" & Year(row!vufechatitulacion3) & "</anyo_terminacion>")
                        Else
                            ReDim Preserve vAviso(UBound(vAviso) + 1)
                            vAviso(UBound(vAviso)) = "Colegiado " & row!cColegiadoOficial & " no tiene el año de terminación de carrera, por defecto se le ha puesto 1900"
                            F_IntroVectorString(vecString, "<anyo_terminacion>1900</anyo_terminacion>")
                        End If

                        F_IntroVectorString(vecString, "</TitulacionHabilitante>")

                    End If
                    If Escuela2 = True Then
                        F_IntroVectorString(vecString, "<TitulacionHabilitante>")

                        F_IntroVectorString(vecString, "<cod_titulacion>EX</cod_titulacion>")
                        If Not IsDBNull(row!Escuela07) Then
                            cod_escuela = validar_Cod_Escuela(row!Escuela07)
                        Else
                            cod_escuela = "00"
                        End If
                        F_IntroVectorString(vecString, "<cod_escuela>" & cod_escuela & "</cod_escuela>")
                        If IsDate(row!vufechatitulacion4) Then
                            F_IntroVectorString(vecString, "<anyo_terminacion>" & Year(row!vufechatitulacion4) & "</anyo_terminacion>")
                        Else
                            ReDim Preserve vAviso(UBound(vAviso) + 1)
                            vAviso(UBound(vAviso)) = "Colegiado " & row!cColegiadoOficial & " no tiene el año de terminación de carrera, por defecto se le ha puesto 1900"
                            F_IntroVectorString(vecString, "<anyo_terminacion>1900</anyo_terminacion>")
                        End If

                        F_IntroVectorString(vecString, "</TitulacionHabilitante>")
                    End If
                    If Escuela3 = True Then
                        F_IntroVectorString(vecString, "<TitulacionHabilitante>")

                        F_IntroVectorString(vecString, "<cod_titulacion>GR</cod_titulacion>")
                        If Not IsDBNull(row!Escuela08) Then
                            cod_escuela = validar_Cod_Escuela(row!Escuela08)
                        Else
                            cod_escuela = "00"
                        End If
                        F_IntroVectorString(vecString, "<cod_escuela>" & cod_escuela & "</cod_escuela>")
                        If IsDate(row!vufechatitulacion5) Then
                            F_IntroVectorString(vecString, "<anyo_terminacion>" & Year(row!vufechatitulacion5) & "</anyo_terminacion>")
                        Else
                            ReDim Preserve vAviso(UBound(vAviso) + 1)
                            vAviso(UBound(vAviso)) = "Colegiado " & row!cColegiadoOficial & " no tiene el año de terminación de carrera, por defecto se le ha puesto 1900"
                            F_IntroVectorString(vecString, "<anyo_terminacion>1900</anyo_terminacion>")
                        End If

                        F_IntroVectorString(vecString, "</TitulacionHabilitante>")
                    End If

                    F_IntroVectorString(vecString, "</lista_titulaciones_habilitantes>")

                Else
                    ' With no qualification flag set, an empty list is written and an error is
                    ' recorded, because at least one qualification is required.
                    F_IntroVectorString(vecString, "<lista_titulaciones_habilitantes/>")
                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    vErrores(UBound(vErrores)) = "Colegiado " & row!cColegiadoOficial & " Es OBLIGATORIO indicar al menos una Titulación (En la ficha de Ventanilla Unica del colegiado)"
                End If


                Dim ListaIncompat As String = "<lista_incompatibilidades/>"
                Dim inicio1, fin1, organismo1, descripcion1, f_ini, f_fin As String
                Dim DocumentoAdto As String

                ' The incompatibility list is assembled as a single string from these pieces, with
                ' no line breaks, unlike the address blocks. fin1 closes both the Incompatibilidad
                ' and the list elements.
                DocumentoAdto = "<lista_incompatibilidades><Incompatibilidad><activa>1</activa>"
                inicio1 = ""
                organismo1 = "<organismo/>"
                descripcion1 = "<descripcion/>"
                fin1 = "</Incompatibilidad></lista_incompatibilidades>"

                ' f_ini starts as the "Error" marker and is shared with the disqualification
                ' section below, where it is overwritten before each check.
                f_ini = "Error"
                Dim VeamosIncom As Boolean = True

                ' An incompatibility is reported only when INCOM_Activo is True and the start date
                ' converts. Organism and description are optional and default to empty elements. A
                ' missing start date records an error and leaves the empty list element in place.
                If Not IsDBNull(row!INCOM_Activo) Then
                    If row!INCOM_Activo Then
                        If IsDate(row!INCOM_f_inicio) Then
                            f_ini = Funcion_XsdDateTime(row!INCOM_f_inicio)
                            If Not f_ini = "Error" Then
                                inicio1 = "<f_inicio>" & f_ini & "</f_inicio>"
                            Else
                                VeamosIncom = False
                                ReDim Preserve vErrores(UBound(vErrores) + 1)
                                vErrores(UBound(vErrores)) = "Colegiado " & row!cColegiadoOficial & " INCOMPATIBILIDAD no se comunica, FALTA FECHA INICIO"
                            End If
                        Else
                            VeamosIncom = False
                            ReDim Preserve vErrores(UBound(vErrores) + 1)
                            vErrores(UBound(vErrores)) = "Colegiado " & row!cColegiadoOficial & " INCOMPATIBILIDAD no se comunica, FALTA FECHA INICIO"
                        End If

                        If Not IsDBNull(row!Incom_organismo) Then
                            organismo1 = "<organismo>" & System.Security.SecurityElement.Escape(Trim(row!Incom_organismo)) & "</organismo>"

                        End If

                        If Not IsDBNull(row!Incom_descripcion) Then
                            descripcion1 = "<descripcion>" & System.Security.SecurityElement.Escape(Trim(row!Incom_descripcion)) & "</descripcion>"
                        End If

                        ' When the incompatibility will be sent, a warning entry records that it
                        ' is being reported.
                        If VeamosIncom = True Then
                            ListaIncompat = DocumentoAdto & inicio1 & organismo1 & descripcion1 & fin1
                            ReDim Preserve vAviso(UBound(vAviso) + 1)
                            vAviso(UBound(vAviso)) = "Colegiado " & row!cColegiadoOficial & " Se le va a comunicar INCOMPATIBILIDAD"
                        End If

                    End If
                End If

                F_IntroVectorString(vecString, ListaIncompat)

                Dim ListaInhab As String = "<lista_inhabilitaciones/>"
                Dim fin2, origen2, tipo2, finicio2, ffin2, descrip2, DocumentoAdto2 As String

                ' The disqualification list is assembled the same way as the incompatibility list.
                ' Origin, type and start date are required. End date and description are optional.
                DocumentoAdto2 = "<lista_inhabilitaciones><Inhabilitacion><activa>1</activa>"
                fin2 = "</Inhabilitacion></lista_inhabilitaciones>"


                origen2 = "<cod_origen_inhabilitacion/>"
                tipo2 = "<cod_tipo_inhabilitacion/>"
                finicio2 = ""
                ffin2 = ""
                descrip2 = "<descripcion/>"

                Dim COLE_Facturacion As String

                ' VeamosIncom is reused from the incompatibility section and must be reset.
                ' Without the reset, a rejected incompatibility would also suppress a valid
                ' disqualification.
                VeamosIncom = True


                If Not IsDBNull(row!INHAB_Activo) Then
                    If row!INHAB_Activo Then

                        If Not IsDBNull(row!INHAB_cod_origen_inhabilitacion) Then
                            ' The origin is upper-cased before matching. COLEGIAL gives CO and
                            ' JUDICIAL gives JU. Any other value, or a null, records an error and
                            ' blocks the list.
                            Select Case UCase(row!INHAB_cod_origen_inhabilitacion)
                                Case Is = "COLEGIAL"
                                    origen2 = "<cod_origen_inhabilitacion>CO</cod_origen_inhabilitacion>"
                                    COLE_Facturacion = UCase(G_ProvinciaColegio)
                                    ' A COLEGIAL disqualification is silently left out, without
                                    ' any error, when the global G_ProvinciaColegio upper-cased
                                    ' equals this one province name.
                                    If COLE_Facturacion = "GRANADA" Then
                                        VeamosIncom = False
                                    End If
                                Case Is = "JUDICIAL"
                                    origen2 = "<cod_origen_inhabilitacion>JU</cod_origen_inhabilitacion>"
                                Case Else
                                    VeamosIncom = False
                                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                                    vErrores(UBound(vErrores)) = "Colegiado " & row!cColegiadoOficial & " CODIGO INHABILITACION INCORRECTO (COLEGIAL/JUDICIAL)"
                            End Select
                        Else
                            VeamosIncom = False
                            ReDim Preserve vErrores(UBound(vErrores) + 1)
                            vErrores(UBound(vErrores)) = "Colegiado " & row!cColegiadoOficial & " CODIGO INHABILITACION VACÍO (COLEGIAL/JUDICIAL)"
                        End If

                        If Not IsDBNull(row!INHAB_cod_tipo_inhabilitacion) Then
                            ' The type is upper-cased the same way: PARCIAL gives PA, TOTAL gives
                            ' TO, and anything else or a null records an error.
                            Select Case UCase(row!INHAB_cod_tipo_inhabilitacion)
                                Case Is = "PARCIAL"
                                    tipo2 = "<cod_tipo_inhabilitacion>PA</cod_tipo_inhabilitacion>"
                                Case Is = "TOTAL"
                                    tipo2 = "<cod_tipo_inhabilitacion>TO</cod_tipo_inhabilitacion>"
                                Case Else
                                    VeamosIncom = False
                                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                                    vErrores(UBound(vErrores)) = "Colegiado " & row!cColegiadoOficial & " TIPO INHABILITACION INCORRECTA (PARCIAL/TOTAL)"
                            End Select
                        Else
                            VeamosIncom = False
                            ReDim Preserve vErrores(UBound(vErrores) + 1)
                            vErrores(UBound(vErrores)) = "Colegiado " & row!cColegiadoOficial & " TIPO INHABILITACION VACÍO (PARCIAL/TOTAL)"
                        End If

                        If IsDate(row!INHAB_f_inicio) Then
                            f_ini = Funcion_XsdDateTime(row!INHAB_f_inicio)
                            If Not f_ini = "Error" Then
                                finicio2 = "<f_inicio>" & f_ini & "</f_inicio>"
                            Else
                                VeamosIncom = False
                                ReDim Preserve vErrores(UBound(vErrores) + 1)
                                vErrores(UBound(vErrores)) = "Colegiado " & row!cColegiadoOficial & " INHABILITACION no se comunica, FALTA FECHA INICIO"
                            End If
                        Else
                            VeamosIncom = False
                            ReDim Preserve vErrores(UBound(vErrores) + 1)
                            vErrores(UBound(vErrores)) = "Colegiado " & row!cColegiadoOficial & " INHABILITACION no se comunica, FALTA FECHA INICIO"
                        End If

                        ' An end date that is missing or fails conversion is simply left out. It
                        ' records no error and does not block the list.
                        If IsDate(row!INHAB_f_fin) Then
                            f_fin = Funcion_XsdDateTime(row!INHAB_f_fin)
                            If Not f_fin = "Error" Then
                                ffin2 = "<f_fin>" & f_fin & "</f_fin>"
                            End If
                        End If

                        If Not IsDBNull(row!INHAB_DESCRIPCION) Then
                            descrip2 = "<descripcion>" & System.Security.SecurityElement.Escape(Trim(row!INHAB_DESCRIPCION)) & "</descripcion>"
                        End If

                        ' The list is emitted only if origin, type and start date all passed.
                        ' Otherwise the empty list element is written, and the errors already
                        ' added explain why.
                        If VeamosIncom = True Then
                            ListaInhab = DocumentoAdto2 & origen2 & tipo2 & finicio2 & ffin2 & descrip2 & fin2
                            ReDim Preserve vAviso(UBound(vAviso) + 1)
                            vAviso(UBound(vAviso)) = "Colegiado " & row!cColegiadoOficial & " Se le va a comunicar INHABILITACIÓN"
                        End If
                    End If

                End If
                F_IntroVectorString(vecString, ListaInhab)

                F_IntroVectorString(vecString, "<cesion_datos>")
                ' The consent values mirror the c-flags set when the contact fields were written.
                ' A field counts as shared only if it was actually output. Private phone and
                ' second mobile are always false.
                F_IntroVectorString(vecString, "<cesion_telefono_profesional>" & LCase(cTeleProfe.ToString) & "</cesion_telefono_profesional>")
                F_IntroVectorString(vecString, "<cesion_telefono_particular>false</cesion_telefono_particular>")
                F_IntroVectorString(vecString, "<cesion_movil_1>" & LCase(cMovilNo1.ToString) & "</cesion_movil_1>")
                F_IntroVectorString(vecString, "<cesion_movil_2>false</cesion_movil_2>")
                F_IntroVectorString(vecString, "<cesion_fax>" & LCase(cFax.ToString) & "</cesion_fax>")
                F_IntroVectorString(vecString, "<cesion_email>" & LCase(cCorreo.ToString) & "</cesion_email>")
                F_IntroVectorString(vecString, "<cesion_url>" & LCase(cWidSN.ToString) & "</cesion_url>")
                F_IntroVectorString(vecString, "</cesion_datos>")

                '---------------------------------------------------------------------------
                'Esta zona antes era opcional en el Desktop y ahora obligatorio
                '---------------------------------------------------------------------------

                F_IntroVectorString(vecString, "<datos_seguro_rc>")

                Dim Musaat As String = ""
                Dim coefi As String = ""

                ' The insurer code comes from two columns. When conmusat is True and MusaatPlus is
                ' non-null, any of the three listed values gives M and any other value gives O. In
                ' every other case the code stays empty here.
                If Not IsDBNull(row!conmusat) Then
                    If row!conmusat Then
                        If Not IsDBNull(row!MusaatPlus) Then
                            If row!MusaatPlus = "MUSAAT" Then
                                Musaat = "M"
                            End If
                            If row!MusaatPlus = "Básica" Then
                                Musaat = "M"
                            End If
                            If row!MusaatPlus = "Plus" Then
                                Musaat = "M"
                            End If
                            If Musaat = "" Then
                                Musaat = "O"
                            End If
                        End If
                    End If
                End If

                ' No insurer code at this point means the member has no listed company. In that
                ' case the code falls back to N with a warning, and the insurance details below
                ' are skipped.
                If Musaat = "" Then
                    ReDim Preserve vAviso(UBound(vAviso) + 1)
                    vAviso(UBound(vAviso)) = "Colegiado " & row!cColegiadoOficial & " No Tiene Compañia"
                    Musaat = "N"
                End If

                F_IntroVectorString(vecString, "<cod_compania_src>" & Musaat & "</cod_compania_src>")

                If Musaat = "M" Or Musaat = "O" Then

                    ' The description is written from MusaatPlus as it stands, which is non-null
                    ' in this branch, because M or O is only reached with a non-null value.
                    F_IntroVectorString(vecString, "<compania_src_descripcion>" & System.Security.SecurityElement.Escape(row!MusaatPlus) & "</compania_src_descripcion>")

                    If Not IsDBNull(row!nmusaat) Then
                        F_IntroVectorString(vecString, "<src_numero_mutualista>" & Trim(row!nmusaat) & "</src_numero_mutualista>")
                    End If

                    If Not IsDBNull(row!npoliza) Then
                        F_IntroVectorString(vecString, "<src_numero_poliza>" & Trim(row!npoliza) & "</src_numero_poliza>")
                    End If


                    If Not IsDBNull(row!IMPORTECOBERTURA) Then
                        ' A coverage amount of zero is treated like a missing one and is not
                        ' written.
                        If row!IMPORTECOBERTURA <> 0 Then
                            F_IntroVectorString(vecString, "<src_cobertura>" & row!IMPORTECOBERTURA & "</src_cobertura>")
                        End If
                    End If


                    If Not IsDBNull(row!ResponsabilidadCivil) Then
                        If row!ResponsabilidadCivil <> 0 Then
                            ' The coefficient is converted to text and any decimal comma is turned
                            ' into a point. For example, 1.25 shown by a comma-decimal culture as
                            ' "1,25" is written as "1.25".
                            coefi = row!ResponsabilidadCivil
                            coefi = Replace(coefi, ",", ".")
                            F_IntroVectorString(vecString, "<src_coeficiente_siniestralidad>" & coefi & "</src_coeficiente_siniestralidad>")
                        End If
                    End If


                    ' The scope element is always written empty for members with an insurer.
                    F_IntroVectorString(vecString, "<cod_ambito_src/>")

                End If

                F_IntroVectorString(vecString, "</datos_seguro_rc>")

                '-------------------------------------------------------------------------------
                F_IntroVectorString(vecString, "<datos_prevision_social>")

                Dim Premaat As String
                Dim Numpremaat As String

                ' By default both regime elements are empty. They stay empty when conPREMAAT is
                ' null, or when it is False and ComplementoG1 is not RETA.
                Premaat = "<cod_tipo_regimen/>"
                Numpremaat = "<regimen_numero_mutualista/>"

                If Not IsDBNull(row!conPREMAAT) Then
                    ' A True conPREMAAT gives regime PREM plus the mutual-society number, or an
                    ' empty number element when that number is null.
                    If row!conPREMAAT Then
                        Premaat = "<cod_tipo_regimen>PREM</cod_tipo_regimen>"
                        If Not IsDBNull(row!npremaat) Then
                            Numpremaat = "<regimen_numero_mutualista>" & Trim(row!npremaat) & "</regimen_numero_mutualista>"
                        Else
                            Numpremaat = "<regimen_numero_mutualista/>"
                        End If
                    Else
                        If Not IsDBNull(row!ComplementoG1) Then
                            If UCase(row!ComplementoG1) = "RETA" Then
                                ' The jump to VeamosReta is the only way to reach the RETA
                                ' assignment, because the GoTo Fuera before the label skips it on
                                ' every other path. With RETA the number element stays empty.
                                GoTo VeamosReta
                            End If
                        End If
                    End If
                    GoTo Fuera
VeamosReta:
                    Premaat = "<cod_tipo_regimen>RETA</cod_tipo_regimen>"
Fuera:
                End If

                F_IntroVectorString(vecString, Premaat)
                F_IntroVectorString(vecString, Numpremaat)

                F_IntroVectorString(vecString, "</datos_prevision_social>")

                ' Resul becomes True once a row has finished, even if errors were recorded for it.
                ' An exception in a later row still ends in the Catch and returns False.
                Resul = True
            Next
            dt = Nothing
            cmd = Nothing

        Catch ex As Exception

            ' Any exception is logged with a fixed incident code and its message, and the method
            ' returns False. vecString, vErrores and vAviso may then hold a partly built record,
            ' because nothing is rolled back.
            funcionesGenerales.AlmacenarERROR("Incidencia-371-9", ex.Message, "Procesar disco Ventanilla Unica", False)
            Resul = False

        End Try

        Return Resul

    End Function

End Module

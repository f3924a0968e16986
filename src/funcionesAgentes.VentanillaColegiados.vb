' Builds the Ventanilla Unica XML record for one colegiado code and hands it to F_VolcadoValores
' to be written to discoXML. Vu_MaquetarColegiados reads the colegiados row from the connection cn
' and turns its columns into elements, passed in order to F_IntroVectorString. It also looks up
' municipality and province codes in pueblos and reads login data from the Colegiados table over
' cnExtranet. Missing or invalid data does not stop the build: a message goes into the caller's
' vErrores or vAviso array, and an empty or default element is written instead. The result is True
' once a row has been fully built and False when no row matches or an exception is raised.
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Security.Cryptography
Imports ClosedXML
Imports ClosedXML.Excel
Partial Module funcionesAgentes

    'Crear un XML para volcado en la herramienta de Ventanilla Unica
    Public Function Vu_MaquetarColegiados(ByVal CODIGO As Long,
                                          ByVal discoXML As String, ByRef vErrores() As String, ByRef vAviso() As String) As Boolean
        ' vContenido collects the output fragments in call order. It is reset to a single slot at
        ' the start of each row, so what reaches F_VolcadoValores after the loop is the content
        ' built for the last row read.
        Dim vContenido() As String
        ' Starts as False, the Boolean default, and only becomes True when a row is processed to
        ' the end. A code that matches no row therefore returns False even though no exception
        ' occurred.
        Dim vCorrecto As Boolean

        ' Inside the Try, cmaux is replaced by a command bound to the shared connection cn. cn
        ' must already be open, because ExecuteReader is called on it directly; a closed
        ' connection raises an exception that the Catch turns into a False result.
        Dim cmaux As New SqlClient.SqlCommand
        Dim dt As New DataTable
        Dim CADENASQL As String
        ' CODIGO is a Long, so the text appended to the query is always a plain integer: 1234
        ' gives "Select * from colegiados where ccolegiado=1234".
        CADENASQL = "Select * from colegiados where ccolegiado=" & CODIGO
        Try
            cmaux = New SqlClient.SqlCommand(CADENASQL, cn)
            ' DataTable.Load brings in every column of the matching rows. The code below reads
            ' many columns by name, and any name missing from the table makes rw.Item throw, which
            ' ends the whole build in the Catch.
            dt.Load(cmaux.ExecuteReader())

            ' Each row becomes one Colegiado element holding, in this order: persona,
            ' datos_colegiales, datos_acreditacion, the titles list, incompatibility,
            ' inhabilitation, cesion_datos, datos_seguro_rc and datos_prevision_social. Problems
            ' found on the way go to vErrores for data that must be fixed, or to vAviso for
            ' defaults used and notices.
            For Each rw As DataRow In dt.Rows
                ReDim vContenido(0)
                ' The two opening tags share the first slot, with a CRLF between them. Every later
                ' fragment goes through F_IntroVectorString.
                vContenido(0) = "<Colegiado>" & vbCrLf & "<persona>"

                Dim CODIGO_colegiado As Long
                CODIGO_colegiado = rw.Item("cColegiado")

                Dim nexDNI As String
                ' Only the first character of the trimmed DNI is kept, uppercased. When DNI is
                ' null, nexDNI is never assigned, so the Like test below fails and the document
                ' type falls back to NIF.
                If Not IsDBNull(rw.Item("DNI")) Then nexDNI = UCase(Mid(Trim(rw.Item("DNI")), 1, 1))
                ' Like "[A-Z]" matches a single uppercase letter. A DNI starting with X yields
                ' NIE; one starting with a digit yields NIF.
                If nexDNI Like "[A-Z]" Then
                    Call F_IntroVectorString(vContenido, "<tipo_documento>NIE</tipo_documento>")
                Else
                    Call F_IntroVectorString(vContenido, "<tipo_documento>NIF</tipo_documento>")
                End If
                Dim f_NIF As String
                f_NIF = "<nif/>"
                ' The identifier is trimmed but otherwise copied as stored. A null DNI leaves the
                ' self-closing nif element, without an error.
                If Not IsDBNull(rw.Item("DNI")) Then f_NIF = "<nif>" & Trim(rw.Item("DNI")) & "</nif>"
                Call F_IntroVectorString(vContenido, f_NIF)
                Dim f_Apellidos As String
                f_Apellidos = "<apellidos/>"
                If Not IsDBNull(rw.Item("vuApellidos")) Then
                    ' SecurityElement.Escape replaces <, >, &, double quote and apostrophe with
                    ' XML entities, so a surname containing & or an apostrophe keeps the fragment
                    ' well formed.
                    f_Apellidos = "<apellidos>" & System.Security.SecurityElement.Escape(Trim(rw.Item("vuApellidos"))) & "</apellidos>"
                Else
                    ' Growing the array with ReDim Preserve needs vErrores to be allocated by the
                    ' caller, because UBound on Nothing throws. With a caller array whose upper
                    ' bound is 0, the first message lands at index 1, so this function never
                    ' writes index 0.
                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    ' Every message names the member by cColegiadoOficial, not by the internal
                    ' cColegiado key used in the query.
                    vErrores(UBound(vErrores)) = "Colegiado " & rw.Item("cColegiadoOficial") & " no tiene asignado el apellido en su ficha VENTANILLA UNICA"
                End If
                Call F_IntroVectorString(vContenido, f_Apellidos)
                Dim f_nombre As String
                f_nombre = "<nombre/>"
                If Not IsDBNull(rw.Item("vuNombre")) Then
                    f_nombre = "<nombre>" & System.Security.SecurityElement.Escape(Trim(rw.Item("vuNombre"))) & "</nombre>"
                Else
                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    vErrores(UBound(vErrores)) = "Colegiado " & rw.Item("cColegiadoOficial") & " no tiene asignado el nombre en su ficha VENTANILLA UNICA"
                End If
                Call F_IntroVectorString(vContenido, f_nombre)

                'En la BD la fecha es de la forma 01/01/1900 y tiene que ser aaaa-mm-dd (2016/01/09)
                Dim f_fechanacimiento As String
                ' Unlike most fields, a missing or unconvertible birth date gives no element at
                ' all: the empty string is what gets passed to F_IntroVectorString.
                f_fechanacimiento = ""
                If Not IsDBNull(rw.Item("fechanacimiento")) Then
                    Dim elem As String
                    ' Funcion_XsdDateTime signals a value it cannot convert by returning the
                    ' literal text "Error". That is why its result is compared with that text
                    ' instead of being handled as an exception.
                    elem = Funcion_XsdDateTime(Trim(rw.Item("fechanacimiento")))
                    If Not elem = "Error" Then
                        f_fechanacimiento = "<f_nacimiento>" & elem & "</f_nacimiento>"
                    Else
                        ReDim Preserve vErrores(UBound(vErrores) + 1)
                        vErrores(UBound(vErrores)) = "Colegiado " & rw.Item("cColegiadoOficial") & " no tiene asignada fecha de Nacimiento válida"
                    End If
                Else
                    ' A null date and an unconvertible date get different wording, so the operator
                    ' can tell which one to correct.
                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    vErrores(UBound(vErrores)) = "Colegiado " & rw.Item("cColegiadoOficial") & " no tiene asignada fecha de Nacimiento"
                End If
                Call F_IntroVectorString(vContenido, f_fechanacimiento)
                Dim f_LugarNacimiento As String
                f_LugarNacimiento = "<lugar_nacimiento/>"
                ' The birth-place fields are optional. When null, each gives a self-closing tag
                ' and no message is recorded.
                If Not IsDBNull(rw.Item("Cnaturalde_poblacion")) Then f_LugarNacimiento = "<lugar_nacimiento>" & Trim(rw.Item("Cnaturalde_poblacion")) & "</lugar_nacimiento>"
                Call F_IntroVectorString(vContenido, f_LugarNacimiento)
                Dim f_prov_naci As String
                f_prov_naci = "<cod_provincia_nacimiento/>"
                ' Only the first two characters of the stored postal code are sent as the province
                ' code, so "28010" gives "28". Mid does not pad, so a shorter value is sent as it
                ' is.
                If Not IsDBNull(rw.Item("naturalde_cp")) Then f_prov_naci = "<cod_provincia_nacimiento>" & Mid(Trim(rw.Item("naturalde_cp")), 1, 2) & "</cod_provincia_nacimiento>"
                Call F_IntroVectorString(vContenido, f_prov_naci)
                Dim f_desc_pro_naci As String
                f_desc_pro_naci = "<desc_provincia_nacimiento/>"
                If Not IsDBNull(rw.Item("Cnaturalde_provincia")) Then f_desc_pro_naci = "<desc_provincia_nacimiento>" & Trim(rw.Item("Cnaturalde_provincia")) & "</desc_provincia_nacimiento>"
                Call F_IntroVectorString(vContenido, f_desc_pro_naci)

                'cod_pais_nacimiento
                Call F_IntroVectorString(vContenido, "<cod_pais_nacimiento>ES</cod_pais_nacimiento>")


                Dim f_genero As String
                f_genero = "<cod_sexo/>"
                If Not IsDBNull(rw.Item("SEXO")) Then
                    ' SEXO is uppercased before the comparison, so "hombre", "Hombre" and "m" all
                    ' map to M, and "mujer" or "f" map to F. Any other text leaves the empty
                    ' cod_sexo element and records an error.
                    f_genero = UCase(rw.Item("SEXO"))
                    If f_genero = "HOMBRE" Or f_genero = "M" Then
                        f_genero = "<cod_sexo>M</cod_sexo>"
                    ElseIf f_genero = "MUJER" Or f_genero = "F" Then
                        f_genero = "<cod_sexo>F</cod_sexo>"
                    Else
                        f_genero = "<cod_sexo/>"
                        ReDim Preserve vErrores(UBound(vErrores) + 1)
                        vErrores(UBound(vErrores)) = "Colegiado " & rw.Item("cColegiadoOficial") & " no tiene asignado un código de sexo valido"
                    End If
                Else
                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    vErrores(UBound(vErrores)) = "Colegiado " & rw.Item("cColegiadoOficial") & " no tiene asignado un código de sexo"
                End If
                Call F_IntroVectorString(vContenido, f_genero)
                Dim f_dom_correspondencia As String
                Dim f_dom_ficsl As String
                Dim f_ciudad_corre As String = ""
                Dim f_cp_corre As String = ""
                ' The initial "000" is only a holder. It is overwritten by the pueblos lookup
                ' whenever both town and postal code are present, and it is not written otherwise.
                Dim f_cDOM_COD_MUN As String = "000"
                f_dom_correspondencia = ""
                f_dom_ficsl = ""
                ' The correspondence and fiscal addresses are built side by side from the same vu*
                ' columns and differ only in their enclosing tag. Any change to one must be
                ' repeated in the other to keep them identical. The street type is always CL.
                f_dom_correspondencia = "<direccion_correspondencia>"
                f_dom_correspondencia = f_dom_correspondencia & vbCrLf & "<cod_tipo_via>CL</cod_tipo_via>"

                f_dom_ficsl = "<direccion_fiscal>"
                f_dom_ficsl = f_dom_ficsl & vbCrLf & "<cod_tipo_via>CL</cod_tipo_via>"

                If Not IsDBNull(rw.Item("vuDomicilio")) Then
                    f_dom_correspondencia = f_dom_correspondencia & vbCrLf & "<nom_via>" & System.Security.SecurityElement.Escape(Trim(rw.Item("vuDomicilio"))) & "</nom_via>"
                    f_dom_ficsl = f_dom_ficsl & vbCrLf & "<nom_via>" & System.Security.SecurityElement.Escape(Trim(rw.Item("vuDomicilio"))) & "</nom_via>"
                Else
                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    vErrores(UBound(vErrores)) = "Colegiado " & rw.Item("cColegiadoOficial") & " no tiene asignado el DOMICILIO"
                    f_dom_correspondencia = f_dom_correspondencia & vbCrLf & "<nom_via/>"
                    f_dom_ficsl = f_dom_ficsl & vbCrLf & "<nom_via/>"
                End If


                ' f_cp_corre and f_ciudad_corre stay empty when their columns are null; together
                ' they decide whether the pueblos lookup below runs.
                If Not IsDBNull(rw.Item("vuCP")) Then
                    f_dom_correspondencia = f_dom_correspondencia & vbCrLf & "<cod_postal>" & Trim(rw.Item("vuCP")) & "</cod_postal>"
                    f_dom_ficsl = f_dom_ficsl & vbCrLf & "<cod_postal>" & Trim(rw.Item("vuCP")) & "</cod_postal>"
                    f_cp_corre = Trim(rw.Item("vuCP"))
                Else
                    f_dom_correspondencia = f_dom_correspondencia & vbCrLf & "<cod_postal/>"
                    f_dom_ficsl = f_dom_ficsl & vbCrLf & "<cod_postal/>"
                End If

                If Not IsDBNull(rw.Item("vupoblacion")) Then
                    f_dom_correspondencia = f_dom_correspondencia & vbCrLf & "<poblacion>" & Trim(rw.Item("vupoblacion")) & "</poblacion>"
                    f_dom_ficsl = f_dom_ficsl & vbCrLf & "<poblacion>" & Trim(rw.Item("vupoblacion")) & "</poblacion>"
                    f_ciudad_corre = Trim(rw.Item("vupoblacion"))
                Else
                    f_dom_correspondencia = f_dom_correspondencia & vbCrLf & "<poblacion/>"
                    f_dom_ficsl = f_dom_ficsl & vbCrLf & "<poblacion/>"
                End If


                'No cuadra la ciudad con el codigo postal
                If Not f_ciudad_corre = "" And Not f_cp_corre = "" Then
                    ' Municipality and province come from pueblos, matched on both postal code and
                    ' town name. Apostrophes are doubled so a town name containing ' stays inside
                    ' the SQL string literal.
                    Dim NEX_CODMUN As String
                    f_cDOM_COD_MUN = LanzarSQL_String("Select codigo_municipio FROM pueblos WHERE CP='" & Replace(f_cp_corre, "'", "''") & "' AND POBLACION='" & Replace(f_ciudad_corre, "'", "''") & "'", "cn")
                    ' LanzarSQL_String's result is compared with the text "NULL" to detect a
                    ' lookup that found nothing, in which case the municipality is sent as 000.
                    ' Otherwise only the first three characters of the code found are emitted.
                    If Not f_cDOM_COD_MUN = "NULL" Then
                        f_dom_correspondencia = f_dom_correspondencia & vbCrLf & "<cod_municipio>" & Mid(f_cDOM_COD_MUN, 1, 3) & "</cod_municipio>"
                        f_dom_ficsl = f_dom_ficsl & vbCrLf & "<cod_municipio>" & Mid(f_cDOM_COD_MUN, 1, 3) & "</cod_municipio>"
                    Else
                        f_dom_correspondencia = f_dom_correspondencia & vbCrLf & "<cod_municipio>000</cod_municipio>"
                        f_dom_ficsl = f_dom_ficsl & vbCrLf & "<cod_municipio>000</cod_municipio>"
                    End If

                    ' A second query on the same pair returns the province. When it finds nothing,
                    ' the first two digits of the postal code are used, so CP 28010 gives province
                    ' 28.
                    NEX_CODMUN = LanzarSQL_String("Select codigo_provincia FROM pueblos WHERE CP='" & Replace(f_cp_corre, "'", "''") & "' AND POBLACION='" & Replace(f_ciudad_corre, "'", "''") & "'", "cn")
                    If Not NEX_CODMUN = "NULL" Then
                        f_dom_correspondencia = f_dom_correspondencia & vbCrLf & "<cod_provincia>" & NEX_CODMUN & "</cod_provincia>"
                        f_dom_ficsl = f_dom_ficsl & vbCrLf & "<cod_provincia>" & NEX_CODMUN & "</cod_provincia>"
                    Else
                        NEX_CODMUN = Mid(f_cp_corre, 1, 2)
                        f_dom_correspondencia = f_dom_correspondencia & vbCrLf & "<cod_provincia>" & NEX_CODMUN & "</cod_provincia>"
                        f_dom_ficsl = f_dom_ficsl & vbCrLf & "<cod_provincia>" & NEX_CODMUN & "</cod_provincia>"
                    End If
                Else
                    ' The error is raised only when town or postal code is missing, not when the
                    ' lookup fails. An unmatched pair gets 000 and the postal-code prefix without
                    ' any message.
                    f_dom_correspondencia = f_dom_correspondencia & vbCrLf & "<cod_municipio/>"
                    f_dom_correspondencia = f_dom_correspondencia & vbCrLf & "<cod_provincia/>"
                    f_dom_ficsl = f_dom_ficsl & vbCrLf & "<cod_municipio/>"
                    f_dom_ficsl = f_dom_ficsl & vbCrLf & "<cod_provincia/>"

                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    vErrores(UBound(vErrores)) = "Colegiado " & rw.Item("cColegiadoOficial") & " no tiene asignado codigo de poblacion correcto"
                End If


                ' desc_provincia is copied from vuprovincia and is not checked against the
                ' province code found in pueblos.
                If Not IsDBNull(rw.Item("vuprovincia")) Then
                    f_dom_correspondencia = f_dom_correspondencia & vbCrLf & "<desc_provincia>" & Trim(rw.Item("vuprovincia")) & "</desc_provincia>"
                    f_dom_ficsl = f_dom_ficsl & vbCrLf & "<desc_provincia>" & Trim(rw.Item("vuprovincia")) & "</desc_provincia>"
                Else
                    f_dom_correspondencia = f_dom_correspondencia & vbCrLf & "<desc_provincia/>"
                    f_dom_ficsl = f_dom_ficsl & vbCrLf & "<desc_provincia/>"
                End If

                'cod_pais>ES</cod_pais
                f_dom_correspondencia = f_dom_correspondencia & vbCrLf & "<cod_pais>ES</cod_pais>"
                f_dom_correspondencia = f_dom_correspondencia & vbCrLf & "</direccion_correspondencia>"

                f_dom_ficsl = f_dom_ficsl & vbCrLf & "<cod_pais>ES</cod_pais>"
                f_dom_ficsl = f_dom_ficsl & vbCrLf & "</direccion_fiscal>"

                ' Each address is handed over as one multi-line fragment ending with country ES,
                ' correspondence first and fiscal second.
                Call F_IntroVectorString(vContenido, f_dom_correspondencia)
                Call F_IntroVectorString(vContenido, f_dom_ficsl)
                Dim CESION_fono_2 As Boolean
                Dim f_telProF As String
                f_telProF = "<telefono_profesional/>"
                ' Every contact item follows the same rule: it is sent only when its vucddatos_*
                ' consent flag is true and the value is present. The matching Boolean records that
                ' it was sent, so cesion_datos can repeat it later. A null flag counts as no
                ' consent, and an empty element is still written.
                CESION_fono_2 = False
                If Not IsDBNull(rw.Item("vucddatos_Telefono")) Then
                    ' A non-null flag column is used directly as a condition. A value that does
                    ' not convert to Boolean throws and ends the build in the Catch.
                    If rw.Item("vucddatos_Telefono") Then
                        If Not IsDBNull(rw.Item("vuTelefono1")) Then
                            f_telProF = "<telefono_profesional>" & Trim(rw.Item("vuTelefono1")) & "</telefono_profesional>"
                            CESION_fono_2 = True
                        End If
                    End If
                End If
                Call F_IntroVectorString(vContenido, f_telProF)

                Dim f_telMovil_1 As String
                Dim movil_1 As Boolean
                f_telMovil_1 = "<telefono_movil_1/>"
                movil_1 = False
                If Not IsDBNull(rw.Item("vucddatos_Movil")) Then
                    If rw.Item("vucddatos_Movil") Then
                        ' The mobile number comes from vuTelefono2, while the professional phone
                        ' above uses vuTelefono1.
                        If Not IsDBNull(rw.Item("vuTelefono2")) Then
                            f_telMovil_1 = "<telefono_movil_1>" & Trim(rw.Item("vuTelefono2")) & "</telefono_movil_1>"
                            movil_1 = True
                        End If
                    End If
                End If
                Call F_IntroVectorString(vContenido, f_telMovil_1)

                Dim CESION_fax As Boolean
                Dim f_telFax As String
                CESION_fax = False
                f_telFax = "<fax/>"
                If Not IsDBNull(rw.Item("vucddatos_Fax")) Then
                    If rw.Item("vucddatos_Fax") Then
                        If Not IsDBNull(rw.Item("vuFax")) Then
                            f_telFax = "<fax>" & Trim(rw.Item("vuFax")) & "</fax>"
                            CESION_fax = True
                        End If
                    End If
                End If
                Call F_IntroVectorString(vContenido, f_telFax)
                Dim CESION_email As Boolean
                Dim f_telEmail As String
                f_telEmail = "<email/>"
                CESION_email = False
                If Not IsDBNull(rw.Item("vucddatos_Email")) Then
                    If rw.Item("vucddatos_Email") Then
                        If Not IsDBNull(rw.Item("vuEmail")) Then
                            f_telEmail = "<email>" & Trim(rw.Item("vuEmail")) & "</email>"
                            CESION_email = True
                        End If
                    End If
                End If
                Call F_IntroVectorString(vContenido, f_telEmail)
                Dim f_telURL As String
                Dim CESION_URL As Boolean
                f_telURL = "<url/>"
                CESION_URL = False
                If Not IsDBNull(rw.Item("vucddatos_URL")) Then
                    If rw.Item("vucddatos_URL") Then
                        If Not IsDBNull(rw.Item("vuWEB")) Then
                            f_telURL = "<url>" & System.Security.SecurityElement.Escape(Trim(rw.Item("vuWEB"))) & "</url>"
                            CESION_URL = True
                        End If
                    End If
                End If
                Call F_IntroVectorString(vContenido, f_telURL)
                'cuenta banco
                Call F_IntroVectorString(vContenido, "<cuenta_banco/>")
                '</persona>
                Call F_IntroVectorString(vContenido, "</persona>")

                '<datos_colegiales>
                Call F_IntroVectorString(vContenido, "<datos_colegiales>")

                'DATOS_COLEGIALES CD_SITUACION
                Dim f_SitProfesional As String
                ' Situation codes are checked in priority order FU, AS, LI, OT, and the first true
                ' flag wins, so a member marked both funcionario and liberal gets FU. The whole
                ' test requires cfuncionario to be non-null: with that column null, no code is
                ' sent even if another flag is true.
                f_SitProfesional = ""
                If Not IsDBNull(rw.Item("cfuncionario")) Then
                    If rw.Item("cfuncionario") Then
                        f_SitProfesional = "FU"
                    ElseIf Not IsDBNull(rw.Item("casalariado")) AndAlso rw.Item("casalariado") Then
                        f_SitProfesional = "AS"
                    ElseIf Not IsDBNull(rw.Item("cliberal")) AndAlso rw.Item("cliberal") Then
                        f_SitProfesional = "LI"
                    ElseIf Not IsDBNull(rw.Item("cotros")) AndAlso rw.Item("cotros") Then
                        f_SitProfesional = "OT"
                    End If
                End If

                ' An empty situation becomes the self-closing element; no message is recorded for
                ' it.
                If Not f_SitProfesional = "" Then f_SitProfesional = "<cod_situacion_profesional>" & f_SitProfesional & "</cod_situacion_profesional>" Else f_SitProfesional = "<cod_situacion_profesional/>"
                Call F_IntroVectorString(vContenido, f_SitProfesional)
                ' The college code does not depend on the row; it comes from F_CodigoColegio.
                Call F_IntroVectorString(vContenido, "<cod_colegio_residencia>" & F_CodigoColegio() & "</cod_colegio_residencia>")

                'numColegiado
                Call F_IntroVectorString(vContenido, "<num_colegiado>" & rw.Item("cColegiadoOficial") & "</num_colegiado>")

                Dim f_Alta As String

                Dim f_fechabaja As String
                f_Alta = "<alta/>"
                f_fechabaja = ""
                ' SITUACION equal to ALTA, in any case, gives alta true. Any other text gives alta
                ' false and allows an f_baja element when fechabaja is a date. A null SITUACION
                ' leaves the empty alta element and no f_baja.
                If Not IsDBNull(rw.Item("SITUACION")) Then
                    If UCase(rw.Item("SITUACION")) = "ALTA" Then
                        f_Alta = "<alta>true</alta>"
                    Else
                        f_Alta = "<alta>false</alta>"
                        If IsDate(rw.Item("fechabaja")) Then
                            f_fechabaja = "<f_baja>" & Funcion_XsdDateTime(rw.Item("fechabaja")) & "</f_baja>"
                        End If
                    End If
                End If
                Call F_IntroVectorString(vContenido, f_Alta)
                'f_primera_colegiacion
                Dim f_fe_primera_colegiacion As String
                f_fe_primera_colegiacion = ""
                ' The first colegiation date is optional: when cFechaPrimeraColegiacion is not a
                ' date, the element is omitted entirely.
                If IsDate(rw.Item("cFechaPrimeraColegiacion")) Then
                    f_fe_primera_colegiacion = "<f_primera_colegiacion>" & Funcion_XsdDateTime(rw.Item("cFechaPrimeraColegiacion")) & "</f_primera_colegiacion>"
                End If
                If Not f_fe_primera_colegiacion = "" Then Call F_IntroVectorString(vContenido, f_fe_primera_colegiacion)

                Dim ELE_Ejerciente As Boolean
                ELE_Ejerciente = False
                ' A member with a leave date is never reported as ejerciente, whatever cEjerciente
                ' holds; the empty Then branch expresses that rule. Otherwise only the word
                ' EJERCIENTE, in any case, makes it true.
                If Not f_fechabaja = "" Then
                Else
                    If Not IsDBNull(rw.Item("cEjerciente")) Then
                        If UCase(rw.Item("cEjerciente")) = "EJERCIENTE" Then
                            ELE_Ejerciente = True
                        End If
                    End If
                End If

                'ele_Ejerciente

                Call F_IntroVectorString(vContenido, "<ejerciente>" & LCase(ELE_Ejerciente.ToString) & "</ejerciente>")

                ' f_baja is written after ejerciente. The element order inside datos_colegiales is
                ' therefore situation, college, number, alta, optional f_primera_colegiacion,
                ' ejerciente, optional f_baja.
                If Not f_fechabaja = "" Then
                    Call F_IntroVectorString(vContenido, f_fechabaja)
                End If

                Call F_IntroVectorString(vContenido, "</datos_colegiales>")

                'ACREDITACION
                Call F_IntroVectorString(vContenido, "<datos_acreditacion>")

                Dim cmEXTRANET As New SqlClient.SqlCommand
                Dim dtEXTRANET As New DataTable
                Dim f_login As String
                Dim f_password As String
                Dim NEX_Usuario As String
                Dim NEX_clave As String

                ' By default the login is the DNI and the password is the official member number,
                ' both used as stored. Below, they are replaced only by non-empty values found in
                ' the extranet database.
                f_login = "<login>" & rw.Item("DNI") & "</login>"
                NEX_Usuario = ""
                f_password = "<password>" & rw.Item("cColegiadoOficial") & "</password>"
                NEX_clave = ""

                CADENASQL = "Select * From Colegiados WHERE CColegiadoOficial=@cColegiadoOficial"

                ' This lookup runs on cnExtranet, a second connection that must also be open. The
                ' official number is passed as a text parameter rather than concatenated.
                cmEXTRANET = New SqlClient.SqlCommand(CADENASQL, cnExtranet)
                cmEXTRANET.Parameters.AddWithValue("@cColegiadoOficial", rw.Item("cColegiadoOficial").ToString)
                dtEXTRANET.Load(cmEXTRANET.ExecuteReader())
                ' If several extranet rows match, each non-null Usuario or clave overwrites the
                ' previous one, so the last row read wins. A null never clears a value already
                ' taken.
                If dtEXTRANET.Rows.Count > 0 Then
                    For Each rwEXT As DataRow In dtEXTRANET.Rows
                        If Not IsDBNull(rwEXT.Item("Usuario")) Then NEX_Usuario = Trim(rwEXT.Item("Usuario"))
                        If Not IsDBNull(rwEXT.Item("clave")) Then NEX_clave = Trim(rwEXT.Item("clave"))
                    Next
                End If
                cmEXTRANET = Nothing
                dtEXTRANET = Nothing

                If Not NEX_Usuario = "" Then f_login = "<login>" & NEX_Usuario & "</login>"
                ' Only a password taken from the extranet goes through Encriptar, and its result
                ' is lowercased. The fallback member number is sent unchanged.
                If Not NEX_clave = "" Then
                    NEX_clave = LCase(Encriptar(NEX_clave))
                    f_password = "<password>" & NEX_clave & "</password>"
                End If


                Call F_IntroVectorString(vContenido, f_login)
                Call F_IntroVectorString(vContenido, f_password)

                ' The failure counter is always sent as 0.
                Call F_IntroVectorString(vContenido, "<num_fallos>0</num_fallos>")

                Call F_IntroVectorString(vContenido, "</datos_acreditacion>")


                'TITULACIONES
                'titulacion_habilitante
                Dim f_SI_titulacion As Boolean
                Dim NEX_escuela As String
                Dim f_aparejador As Boolean
                Dim f_arquitecto_tecnico As Boolean
                Dim f_ingeniero_edificacion As Boolean
                Dim f_ingeniero As Boolean
                Dim f_licenciado As Boolean
                Dim f_master01xx As Boolean
                Dim f_master02xx As Boolean
                Dim f_master03xx As Boolean
                Dim f_mujer As Boolean


                ' Eight Boolean columns each enable one qualifying title, and f_SI_titulacion
                ' records that at least one is set. Each title has its own school column
                ' (Escuela01 to Escuela08) and its own end-date column, read in the blocks below.
                f_SI_titulacion = False
                NEX_escuela = "00"
                f_aparejador = False
                f_arquitecto_tecnico = False
                f_ingeniero_edificacion = False
                f_ingeniero = False
                f_licenciado = False

                f_master01xx = False
                f_master02xx = False
                f_mujer = False

                ' f_mujer is set only when SEXO is MUJER or F, in any case. Any other value leaves
                ' it False, so the gendered titles below take their other code.
                If Not IsDBNull(rw.Item("SEXO")) Then
                    If UCase(rw.Item("SEXO")) = "MUJER" Or UCase(rw.Item("SEXO")) = "F" Then
                        f_mujer = True
                    End If
                End If

                'aparejador
                If Not IsDBNull(rw.Item("vuAparejador")) Then
                    If rw.Item("vuAparejador") Then
                        f_SI_titulacion = True
                        f_aparejador = True
                    End If
                End If
                If Not IsDBNull(rw.Item("vuArquitectoTecnico")) Then
                    If rw.Item("vuArquitectoTecnico") Then
                        f_SI_titulacion = True
                        f_arquitecto_tecnico = True
                    End If
                End If
                If Not IsDBNull(rw.Item("vuIngenieroEdificacion")) Then
                    If rw.Item("vuIngenieroEdificacion") Then
                        f_SI_titulacion = True
                        f_ingeniero_edificacion = True
                    End If
                End If
                If Not IsDBNull(rw.Item("vutitulacion1")) Then
                    If rw.Item("vutitulacion1") Then
                        f_SI_titulacion = True
                        f_licenciado = True
                    End If
                End If
                If Not IsDBNull(rw.Item("vutitulacion2")) Then
                    If rw.Item("vutitulacion2") Then
                        f_SI_titulacion = True
                        f_ingeniero = True
                    End If
                End If
                If Not IsDBNull(rw.Item("vutitulacion3")) Then
                    If rw.Item("vutitulacion3") Then
                        f_SI_titulacion = True
                        f_master01xx = True
                    End If
                End If
                If Not IsDBNull(rw.Item("vutitulacion4")) Then
                    If rw.Item("vutitulacion4") Then
                        f_SI_titulacion = True
                        f_master02xx = True
                    End If
                End If
                If Not IsDBNull(rw.Item("vutitulacion5")) Then
                    If rw.Item("vutitulacion5") Then
                        f_SI_titulacion = True
                        f_master03xx = True
                    End If
                End If


                ' Titles are written in a fixed order: AP, AT or AA, IN or IE, GE, GC, EU, EX, GR.
                ' vutitulacion1 to 5 map to the last five in that order. With none selected, the
                ' list is sent empty and an error demands at least one title.
                If f_SI_titulacion = True Then
                    Call F_IntroVectorString(vContenido, "<lista_titulaciones_habilitantes>")
                    If f_aparejador = True Then
                        Call F_IntroVectorString(vContenido, "<TitulacionHabilitante>")
                        Call F_IntroVectorString(vContenido, "<cod_titulacion>AP</cod_titulacion>")
                        If Not IsDBNull(rw.Item("Escuela01")) Then
                            ' A null school becomes "00" without calling validar_Cod_Escuela.
                            ' NEX_escuela is reassigned in every block, so no school carries over
                            ' from one title to the next.
                            NEX_escuela = validar_Cod_Escuela(rw.Item("Escuela01"))
                        Else
                            NEX_escuela = "00"
                        End If
                        Call F_IntroVectorString(vContenido, "<cod_escuela>" & NEX_escuela & "</cod_escuela>")

                        If IsDate(rw.Item("cFechaFinTitulacion0")) Then
                            ' Only the year of the end date is sent: an end date in June 2015
                            ' gives 2015.
                            Call F_IntroVectorString(vContenido, "<anyo_terminacion>" & Year(rw.Item("cFechaFinTitulacion0")) & "</anyo_terminacion>")
                        Else
                            ' A missing end date does not stop the title from being sent. It gets
                            ' year 1900 with a warning in vAviso rather than an error.
                            ReDim Preserve vAviso(UBound(vAviso) + 1)
                            vAviso(UBound(vAviso)) = "Colegiado " & rw.Item("cColegiadoOficial") & " no tiene el año de terminación de carrera, por defecto se le ha puesto 1900"
                            Call F_IntroVectorString(vContenido, "<anyo_terminacion>1900</anyo_terminacion>")
                        End If

                        Call F_IntroVectorString(vContenido, "</TitulacionHabilitante>")
                    End If

                    If f_arquitecto_tecnico = True Then
                        Call F_IntroVectorString(vContenido, "<TitulacionHabilitante>")
                        ' For the same qualification, f_mujer selects AT for women and AA
                        ' otherwise.
                        If f_mujer = True Then
                            Call F_IntroVectorString(vContenido, "<cod_titulacion>AT</cod_titulacion>")
                        Else
                            Call F_IntroVectorString(vContenido, "<cod_titulacion>AA</cod_titulacion>")
                        End If
                        If Not IsDBNull(rw.Item("Escuela02")) Then
                            NEX_escuela = validar_Cod_Escuela(rw.Item("Escuela02"))
                        Else
                            NEX_escuela = "00"
                        End If
                        Call F_IntroVectorString(vContenido, "<cod_escuela>" & NEX_escuela & "</cod_escuela>")

                        ' For the first three titles the date suffix is one lower than the school
                        ' suffix: this title reads cFechaFinTitulacion1 but Escuela02.
                        If IsDate(rw.Item("cFechaFinTitulacion1")) Then
                            Call F_IntroVectorString(vContenido, "<anyo_terminacion>" & Year(rw.Item("cFechaFinTitulacion1")) & "</anyo_terminacion>")
                        Else
                            ReDim Preserve vAviso(UBound(vAviso) + 1)
                            vAviso(UBound(vAviso)) = "Colegiado " & rw.Item("cColegiadoOficial") & " no tiene el año de terminación de carrera, por defecto se le ha puesto 1900"
                            Call F_IntroVectorString(vContenido, "<anyo_terminacion>1900</anyo_terminacion>")
                        End If
                        Call F_IntroVectorString(vContenido, "</TitulacionHabilitante>")
                    End If

                    If f_ingeniero_edificacion = True Then
                        Call F_IntroVectorString(vContenido, "<TitulacionHabilitante>")
                        ' The same gender rule applies here: IN for women, IE otherwise.
                        If f_mujer = True Then
                            Call F_IntroVectorString(vContenido, "<cod_titulacion>IN</cod_titulacion>")
                        Else
                            Call F_IntroVectorString(vContenido, "<cod_titulacion>IE</cod_titulacion>")
                        End If
                        If Not IsDBNull(rw.Item("Escuela03")) Then
                            NEX_escuela = validar_Cod_Escuela(rw.Item("Escuela03"))
                        Else
                            NEX_escuela = "00"
                        End If
                        Call F_IntroVectorString(vContenido, "<cod_escuela>" & NEX_escuela & "</cod_escuela>")

                        If IsDate(rw.Item("cFechaFinTitulacion2")) Then
                            Call F_IntroVectorString(vContenido, "<anyo_terminacion>" & Year(rw.Item("cFechaFinTitulacion2")) & "</anyo_terminacion>")
                        Else
                            ReDim Preserve vAviso(UBound(vAviso) + 1)
                            vAviso(UBound(vAviso)) = "Colegiado " & rw.Item("cColegiadoOficial") & " no tiene el año de terminación de carrera, por defecto se le ha puesto 1900"
                            Call F_IntroVectorString(vContenido, "<anyo_terminacion>1900</anyo_terminacion>")
                        End If
                        Call F_IntroVectorString(vContenido, "</TitulacionHabilitante>")
                    End If

                    If f_licenciado = True Then
                        Call F_IntroVectorString(vContenido, "<TitulacionHabilitante>")
                        Call F_IntroVectorString(vContenido, "<cod_titulacion>GE</cod_titulacion>")
                        If Not IsDBNull(rw.Item("Escuela04")) Then
                            NEX_escuela = validar_Cod_Escuela(rw.Item("Escuela04"))
                        Else
                            NEX_escuela = "00"
                        End If
                        Call F_IntroVectorString(vContenido, "<cod_escuela>" & NEX_escuela & "</cod_escuela>")

                        ' From this title on, end dates come from vufechatitulacion1 to 5,
                        ' matching the vutitulacion number, while school columns continue from
                        ' Escuela04.
                        If IsDate(rw.Item("vufechatitulacion1")) Then
                            Call F_IntroVectorString(vContenido, "<anyo_terminacion>" & Year(rw.Item("vufechatitulacion1")) & "</anyo_terminacion>")
                        Else
                            ReDim Preserve vAviso(UBound(vAviso) + 1)
                            vAviso(UBound(vAviso)) = "Colegiado " & rw.Item("cColegiadoOficial") & " no tiene el año de terminación de carrera, por defecto se le ha puesto 1900"
                            Call F_IntroVectorString(vContenido, "<anyo_terminacion>1900</anyo_terminacion>")
                        End If
                        Call F_IntroVectorString(vContenido, "</TitulacionHabilitante>")
                    End If

                    If f_ingeniero = True Then
                        Call F_IntroVectorString(vContenido, "<TitulacionHabilitante>")
                        Call F_IntroVectorString(vContenido, "<cod_titulacion>GC</cod_titulacion>")
                        If Not IsDBNull(rw.Item("Escuela05")) Then
                            NEX_escuela = validar_Cod_Escuela(rw.Item("Escuela05"))
                        Else
                            NEX_escuela = "00"
                        End If
                        Call F_IntroVectorString(vContenido, "<cod_escuela>" & NEX_escuela & "</cod_escuela>")

                        If IsDate(rw.Item("vufechatitulacion2")) Then
                            Call F_IntroVectorString(vContenido, "<anyo_terminacion>" & Year(rw.Item("vufechatitulacion2")) & "</anyo_terminacion>")
                        Else
                            ReDim Preserve vAviso(UBound(vAviso) + 1)
                            vAviso(UBound(vAviso)) = "Colegiado " & rw.Item("cColegiadoOficial") & " no tiene el año de terminación de carrera, por defecto se le ha puesto 1900"
                            Call F_IntroVectorString(vContenido, "<anyo_terminacion>1900</anyo_terminacion>")
                        End If
                        Call F_IntroVectorString(vContenido, "</TitulacionHabilitante>")
                    End If
                    If f_master01xx = True Then
                        Call F_IntroVectorString(vContenido, "<TitulacionHabilitante>")
                        Call F_IntroVectorString(vContenido, "<cod_titulacion>EU</cod_titulacion>")
                        If Not IsDBNull(rw.Item("Escuela06")) Then
                            NEX_escuela = validar_Cod_Escuela(rw.Item("Escuela06"))
                        Else
                            NEX_escuela = "00"
                        End If
                        Call F_IntroVectorString(vContenido, "<cod_escuela>" & NEX_escuela & "</cod_escuela>")

                        If IsDate(rw.Item("vufechatitulacion3")) Then
                            Call F_IntroVectorString(vContenido, "<anyo_terminacion>" & Year(rw.Item("vufechatitulacion3")) & "</anyo_terminacion>")
                        Else
                            ReDim Preserve vAviso(UBound(vAviso) + 1)
                            vAviso(UBound(vAviso)) = "Colegiado " & rw.Item("cColegiadoOficial") & " no tiene el año de terminación de carrera, por defecto se le ha puesto 1900"
                            Call F_IntroVectorString(vContenido, "<anyo_terminacion>1900</anyo_terminacion>")
                        End If
                        Call F_IntroVectorString(vContenido, "</TitulacionHabilitante>")
                    End If
                    If f_master02xx = True Then
                        Call F_IntroVectorString(vContenido, "<TitulacionHabilitante>")
                        Call F_IntroVectorString(vContenido, "<cod_titulacion>EX</cod_titulacion>")
                        If Not IsDBNull(rw.Item("Escuela07")) Then
                            NEX_escuela = validar_Cod_Escuela(rw.Item("Escuela07"))
                        Else
                            NEX_escuela = "00"
                        End If
                        Call F_IntroVectorString(vContenido, "<cod_escuela>" & NEX_escuela & "</cod_escuela>")

                        If IsDate(rw.Item("vufechatitulacion4")) Then
                            Call F_IntroVectorString(vContenido, "<anyo_terminacion>" & Year(rw.Item("vufechatitulacion4")) & "</anyo_terminacion>")
                        Else
                            ReDim Preserve vAviso(UBound(vAviso) + 1)
                            vAviso(UBound(vAviso)) = "Colegiado " & rw.Item("cColegiadoOficial") & " no tiene el año de terminación de carrera, por defecto se le ha puesto 1900"
                            Call F_IntroVectorString(vContenido, "<anyo_terminacion>1900</anyo_terminacion>")
                        End If
                        Call F_IntroVectorString(vContenido, "</TitulacionHabilitante>")
                    End If
                    If f_master03xx = True Then
                        Call F_IntroVectorString(vContenido, "<TitulacionHabilitante>")
                        Call F_IntroVectorString(vContenido, "<cod_titulacion>GR</cod_titulacion>")
                        If Not IsDBNull(rw.Item("Escuela08")) Then
                            NEX_escuela = validar_Cod_Escuela(rw.Item("Escuela08"))
                        Else
                            NEX_escuela = "00"
                        End If
                        Call F_IntroVectorString(vContenido, "<cod_escuela>" & NEX_escuela & "</cod_escuela>")

                        If IsDate(rw.Item("vufechatitulacion5")) Then
                            Call F_IntroVectorString(vContenido, "<anyo_terminacion>" & Year(rw.Item("vufechatitulacion5")) & "</anyo_terminacion>")
                        Else
                            ReDim Preserve vAviso(UBound(vAviso) + 1)
                            vAviso(UBound(vAviso)) = "Colegiado " & rw.Item("cColegiadoOficial") & " no tiene el año de terminación de carrera, por defecto se le ha puesto 1900"
                            Call F_IntroVectorString(vContenido, "<anyo_terminacion>1900</anyo_terminacion>")
                        End If
                        Call F_IntroVectorString(vContenido, "</TitulacionHabilitante>")
                    End If

                    Call F_IntroVectorString(vContenido, "</lista_titulaciones_habilitantes>")
                Else
                    Call F_IntroVectorString(vContenido, "<lista_titulaciones_habilitantes/>")
                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    vErrores(UBound(vErrores)) = "Colegiado " & rw.Item("cColegiadoOficial") & " Es OBLIGATORIO indicar al menos una Titulación (En la ficha de Ventanilla Unica del colegiado)"
                End If


                'incompatibilidades
                Dim comu_XS As Boolean
                ' An incompatibility is sent only when INCOM_Activo is true and INCOM_f_inicio
                ' converts to a date; every other case sends the empty lista_incompatibilidades.
                ' The list never holds more than one entry, and that entry is always marked activa
                ' 1.
                Dim f_incompatibilidad As String
                f_incompatibilidad = "<lista_incompatibilidades/>"

                Dim XML_incompatibilidad_Cabeza As String
                Dim XML_incompatibilidad_pie As String

                ' Header and footer wrap a single Incompatibilidad as one line without CRLFs,
                ' unlike the address blocks.
                XML_incompatibilidad_Cabeza = "<lista_incompatibilidades><Incompatibilidad><activa>1</activa>"
                XML_incompatibilidad_pie = "</Incompatibilidad></lista_incompatibilidades>"

                Dim XML_incom_f_inicio As String
                Dim XML_incom_organismo As String
                Dim XML_incom_descripcion As String

                Dim XML_incom_finicio As String

                XML_incom_f_inicio = ""
                XML_incom_organismo = "<organismo/>"
                XML_incom_descripcion = "<descripcion/>"
                ' XML_incom_finicio holds the converted date and is reused later for the
                ' inhabilitation start and end dates.
                XML_incom_finicio = "Error"
                ' comu_XS starts True, and any missing mandatory part turns it False. That
                ' suppresses the whole block while keeping the error message that explains why.
                comu_XS = True
                If Not IsDBNull(rw.Item("INCOM_Activo")) Then
                    If rw.Item("INCOM_Activo") Then
                        'INCOM_f_inicio
                        If IsDate(rw.Item("INCOM_f_inicio")) Then
                            XML_incom_finicio = Funcion_XsdDateTime(rw.Item("INCOM_f_inicio"))
                            If Not XML_incom_finicio = "Error" Then
                                XML_incom_f_inicio = "<f_inicio>" & XML_incom_finicio & "</f_inicio>"
                            Else
                                comu_XS = False
                                ReDim Preserve vErrores(UBound(vErrores) + 1)
                                vErrores(UBound(vErrores)) = "Colegiado " & rw.Item("cColegiadoOficial") & " INCOMPATIBILIDAD no se comunica, FALTA FECHA INICIO"
                            End If
                        Else
                            comu_XS = False
                            ReDim Preserve vErrores(UBound(vErrores) + 1)
                            vErrores(UBound(vErrores)) = "Colegiado " & rw.Item("cColegiadoOficial") & " INCOMPATIBILIDAD no se comunica, FALTA FECHA INICIO"
                        End If

                        'INCOM_organismo
                        If Not IsDBNull(rw.Item("Incom_organismo")) Then
                            ' Organism and description are optional and fall back to self-closing
                            ' tags; both are escaped when present.
                            XML_incom_organismo = "<organismo>" & System.Security.SecurityElement.Escape(Trim(rw.Item("Incom_organismo"))) & "</organismo>"
                        End If
                        'INCOM_descripcion
                        If Not IsDBNull(rw.Item("Incom_descripcion")) Then
                            XML_incom_descripcion = "<descripcion>" & System.Security.SecurityElement.Escape(Trim(rw.Item("Incom_descripcion"))) & "</descripcion>"
                        End If

                        ' A successful incompatibility is also announced in vAviso, so the
                        ' operator sees which members will carry one.
                        If comu_XS = True Then
                            f_incompatibilidad = XML_incompatibilidad_Cabeza & XML_incom_f_inicio & XML_incom_organismo & XML_incom_descripcion & XML_incompatibilidad_pie
                            ReDim Preserve vAviso(UBound(vAviso) + 1)
                            vAviso(UBound(vAviso)) = "Colegiado " & rw.Item("cColegiadoOficial") & " Se le va a comunicar INCOMPATIBILIDAD"

                        End If

                    End If
                End If

                Call F_IntroVectorString(vContenido, f_incompatibilidad)

                'inhabilitaciones
                Dim f_inhabilitacion As String

                Dim XML_inhab_Cabeza As String
                Dim XML_inhab_pie As String

                XML_inhab_Cabeza = "<lista_inhabilitaciones><Inhabilitacion><activa>1</activa>"
                XML_inhab_pie = "</Inhabilitacion></lista_inhabilitaciones>"

                Dim f_inhab_origen As String
                Dim f_inhab_tipo As String
                Dim f_inhab_finicio As String
                Dim f_inhab_ffin As String
                Dim f_inhab_descripcion As String

                f_inhabilitacion = "<lista_inhabilitaciones/>"
                f_inhab_origen = "<cod_origen_inhabilitacion/>"
                f_inhab_tipo = "<cod_tipo_inhabilitacion/>"
                f_inhab_finicio = ""
                f_inhab_ffin = ""
                f_inhab_descripcion = "<descripcion/>"

                ' comu_XS must be reset here. The incompatibility block may have left it False,
                ' which would otherwise suppress a valid inhabilitation.
                comu_XS = True
                If Not IsDBNull(rw.Item("INHAB_Activo")) Then
                    If rw.Item("INHAB_Activo") Then
                        'INHAB_cod_origen_inhabilitacion
                        If Not IsDBNull(rw.Item("INHAB_cod_origen_inhabilitacion")) Then
                            Dim nex_origen As String
                            ' The origin text is uppercased: COLEGIAL gives CO and JUDICIAL gives
                            ' JU, and any other value withholds the inhabilitation with an error.
                            Select Case UCase(rw.Item("INHAB_cod_origen_inhabilitacion"))
                                Case "COLEGIAL"
                                    f_inhab_origen = "<cod_origen_inhabilitacion>CO</cod_origen_inhabilitacion>"
                                    ' G_ProvinciaColegio is uppercased before the comparison, so
                                    ' any casing of the province name matches. Withholding in that
                                    ' case records no error or warning.
                                    nex_origen = UCase(G_ProvinciaColegio)
                                    If nex_origen = "GRANADA" Then 'no mandar las inhabilitaciones colegiales de granada.
                                        comu_XS = False
                                    End If
                                Case "JUDICIAL"
                                    f_inhab_origen = "<cod_origen_inhabilitacion>JU</cod_origen_inhabilitacion>"
                                Case Else
                                    comu_XS = False
                                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                                    vErrores(UBound(vErrores)) = "Colegiado " & rw.Item("cColegiadoOficial") & " CODIGO INHABILITACION INCORRECTO (COLEGIAL/JUDICIAL)"
                            End Select
                        Else
                            comu_XS = False
                            ReDim Preserve vErrores(UBound(vErrores) + 1)
                            vErrores(UBound(vErrores)) = "Colegiado " & rw.Item("cColegiadoOficial") & " CODIGO INHABILITACION VACÍO (COLEGIAL/JUDICIAL)"
                        End If

                        'INHAB_cod_tipo_inhabilitacion
                        If Not IsDBNull(rw.Item("INHAB_cod_tipo_inhabilitacion")) Then
                            ' The type maps PARCIAL to PA and TOTAL to TO, in any case. Any other
                            ' value, or a null, withholds the inhabilitation with an error.
                            Select Case UCase(rw.Item("INHAB_cod_tipo_inhabilitacion"))
                                Case "PARCIAL"
                                    f_inhab_tipo = "<cod_tipo_inhabilitacion>PA</cod_tipo_inhabilitacion>"
                                Case "TOTAL"
                                    f_inhab_tipo = "<cod_tipo_inhabilitacion>TO</cod_tipo_inhabilitacion>"
                                Case Else
                                    comu_XS = False
                                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                                    vErrores(UBound(vErrores)) = "Colegiado " & rw.Item("cColegiadoOficial") & " TIPO INHABILITACION INCORRECTA (PARCIAL/TOTAL)"
                            End Select
                        Else
                            comu_XS = False
                            ReDim Preserve vErrores(UBound(vErrores) + 1)
                            vErrores(UBound(vErrores)) = "Colegiado " & rw.Item("cColegiadoOficial") & " TIPO INHABILITACION VACÍO (PARCIAL/TOTAL)"
                        End If

                        'INHAB_f_inicio
                        If IsDate(rw.Item("INHAB_f_inicio")) Then
                            ' The start date is mandatory, as for incompatibilities. The end date
                            ' below is optional and is simply omitted, without a message, when
                            ' missing or unconvertible.
                            XML_incom_finicio = Funcion_XsdDateTime(rw.Item("INHAB_f_inicio"))
                            If Not XML_incom_finicio = "Error" Then
                                f_inhab_finicio = "<f_inicio>" & XML_incom_finicio & "</f_inicio>"
                            Else
                                comu_XS = False
                                ReDim Preserve vErrores(UBound(vErrores) + 1)
                                vErrores(UBound(vErrores)) = "Colegiado " & rw.Item("cColegiadoOficial") & " INHABILITACION no se comunica, FALTA FECHA INICIO"
                            End If
                        Else
                            comu_XS = False
                            ReDim Preserve vErrores(UBound(vErrores) + 1)
                            vErrores(UBound(vErrores)) = "Colegiado " & rw.Item("cColegiadoOficial") & " INHABILITACION no se comunica, FALTA FECHA INICIO"
                        End If

                        'INHAB_f_fin
                        If IsDate(rw.Item("INHAB_f_fin")) Then
                            XML_incom_finicio = Funcion_XsdDateTime(rw.Item("INHAB_f_fin"))
                            If Not XML_incom_finicio = "Error" Then
                                f_inhab_ffin = "<f_fin>" & XML_incom_finicio & "</f_fin>"
                            End If
                        End If


                        'INHAB_DESCRIPCION
                        If Not IsDBNull(rw.Item("INHAB_DESCRIPCION")) Then
                            f_inhab_descripcion = "<descripcion>" & System.Security.SecurityElement.Escape(Trim(rw.Item("INHAB_DESCRIPCION"))) & "</descripcion>"
                        End If

                        ' An inhabilitation needs a valid origin, type and start date together.
                        ' Its elements go out in the order origin, type, start, optional end,
                        ' description.
                        If comu_XS = True Then
                            f_inhabilitacion = XML_inhab_Cabeza & f_inhab_origen & f_inhab_tipo & f_inhab_finicio & f_inhab_ffin & f_inhab_descripcion & XML_inhab_pie
                            ReDim Preserve vAviso(UBound(vAviso) + 1)
                            vAviso(UBound(vAviso)) = "Colegiado " & rw.Item("cColegiadoOficial") & " Se le va a comunicar INHABILITACIÓN"
                        End If

                    End If
                End If
                Call F_IntroVectorString(vContenido, f_inhabilitacion)


                'cesion de datos profesionales

                Call F_IntroVectorString(vContenido, "<cesion_datos>")
                ' The consent values repeat the Booleans set when the contact elements were built,
                ' so each is true only for an item actually sent. ToString gives True or False,
                ' and LCase turns it into the lowercase form written to the XML. Private phone and
                ' second mobile are always false.
                Call F_IntroVectorString(vContenido, "<cesion_telefono_profesional>" & LCase(CESION_fono_2.ToString) & "</cesion_telefono_profesional>")
                Call F_IntroVectorString(vContenido, "<cesion_telefono_particular>false</cesion_telefono_particular>")
                Call F_IntroVectorString(vContenido, "<cesion_movil_1>" & LCase(movil_1.ToString) & "</cesion_movil_1>")
                Call F_IntroVectorString(vContenido, "<cesion_movil_2>false</cesion_movil_2>")
                Call F_IntroVectorString(vContenido, "<cesion_fax>" & LCase(CESION_fax.ToString) & "</cesion_fax>")
                Call F_IntroVectorString(vContenido, "<cesion_email>" & LCase(CESION_email.ToString) & "</cesion_email>")
                Call F_IntroVectorString(vContenido, "<cesion_url>" & LCase(CESION_URL.ToString) & "</cesion_url>")
                Call F_IntroVectorString(vContenido, "</cesion_datos>")

                'DATOS SRC
                Call F_IntroVectorString(vContenido, "<datos_seguro_rc>")
                Dim f_compañia_SRC As String
                Dim f_coeficiente As String

                f_compañia_SRC = ""
                f_coeficiente = ""

                ' Insurance company code: M when conmusat is true and MusaatPlus holds one of the
                ' three listed values, O for any other non-null MusaatPlus. When conmusat is null
                ' or false, or MusaatPlus is null, the code is N and a warning is recorded.
                If Not IsDBNull(rw.Item("conmusat")) Then
                    If rw.Item("conmusat") Then
                        'MusaatPlus //OBLIGATORIO PARA FIXDOCS
                        If Not IsDBNull(rw.Item("MusaatPlus")) Then
                            If rw.Item("MusaatPlus") = "MUSAAT" Then
                                f_compañia_SRC = "M" 'MUSAAT
                            End If
                            If rw.Item("MusaatPlus") = "Básica" Then
                                f_compañia_SRC = "M" 'MUSAAT
                            End If
                            If rw.Item("MusaatPlus") = "Plus" Then
                                f_compañia_SRC = "M" 'MUSAAT
                            End If
                            'MusaatPlus
                            If f_compañia_SRC = "" Then
                                f_compañia_SRC = "O" 'Otra
                            End If
                        End If
                    End If
                End If
                If f_compañia_SRC = "" Then
                    ReDim Preserve vAviso(UBound(vAviso) + 1)
                    vAviso(UBound(vAviso)) = "Colegiado " & rw.Item("cColegiadoOficial") & " No Tiene Compañia"
                    f_compañia_SRC = "N"
                End If

                ' M and O are only set when MusaatPlus is not null, so the description read from
                ' that column below never receives DBNull. For company N, datos_seguro_rc contains
                ' only this code.
                Call F_IntroVectorString(vContenido, "<cod_compania_src>" & f_compañia_SRC & "</cod_compania_src>")

                'A los colegiados que no son de MUSAAT no se les tiene que enviar un nº de póliza, 
                'ni la categoria/descripcion de la cobertura...
                If f_compañia_SRC = "M" Or f_compañia_SRC = "O" Then
                    'MusaatPlus //OBLIGATORIO PARA FIXDOCS
                    Call F_IntroVectorString(vContenido, "<compania_src_descripcion>" & System.Security.SecurityElement.Escape(rw.Item("MusaatPlus")) & "</compania_src_descripcion>")

                    'nmusaat; para repositorio
                    'npoliza; para repositorio
                    'IMPORTECOBERTURA; para repositorio
                    'ResponsabilidadCivil
                    If Not IsDBNull(rw.Item("nmusaat")) Then
                        Call F_IntroVectorString(vContenido, "<src_numero_mutualista>" & Trim(rw.Item("nmusaat")) & "</src_numero_mutualista>")
                    End If

                    If Not IsDBNull(rw.Item("npoliza")) Then
                        Call F_IntroVectorString(vContenido, "<src_numero_poliza>" & Trim(rw.Item("npoliza")) & "</src_numero_poliza>")
                    End If

                    If Not IsDBNull(rw.Item("IMPORTECOBERTURA")) Then
                        ' A coverage amount of 0 is treated as absent and not sent.
                        If Not rw.Item("IMPORTECOBERTURA") = 0 Then
                            Call F_IntroVectorString(vContenido, "<src_cobertura>" & rw.Item("IMPORTECOBERTURA") & "</src_cobertura>")
                        End If
                    End If

                    If Not IsDBNull(rw.Item("ResponsabilidadCivil")) Then
                        If Not rw.Item("ResponsabilidadCivil") = 0 Then
                            f_coeficiente = rw.Item("ResponsabilidadCivil")
                            ' The coefficient is turned into text with the current culture, and
                            ' any comma becomes a dot, so 1,25 is sent as 1.25.
                            f_coeficiente = Replace(f_coeficiente, ",", ".")
                            Call F_IntroVectorString(vContenido, "<src_coeficiente_siniestralidad>" & f_coeficiente & "</src_coeficiente_siniestralidad>")
                        End If
                    End If


                    'cod_ambito_src
                    Call F_IntroVectorString(vContenido, "<cod_ambito_src/>")
                End If
                Call F_IntroVectorString(vContenido, "</datos_seguro_rc>")
                'datos_prevision_social
                Call F_IntroVectorString(vContenido, "<datos_prevision_social>")
                Dim VU_ELE_REGIMEN As String
                Dim VU_ELE_PRE_MAAT As String

                VU_ELE_REGIMEN = "<cod_tipo_regimen/>"
                VU_ELE_PRE_MAAT = "<regimen_numero_mutualista/>"


                ' conPREMAAT true gives PREM, with the mutualist number when present. False gives
                ' RETA with an empty number element. Null leaves both elements empty.
                If Not IsDBNull(rw.Item("conPREMAAT")) Then
                    If rw.Item("conPREMAAT") Then
                        'PREM
                        VU_ELE_REGIMEN = "<cod_tipo_regimen>PREM</cod_tipo_regimen>"
                        'nPMaAT
                        If Not IsDBNull(rw.Item("npremaat")) Then
                            VU_ELE_PRE_MAAT = "<regimen_numero_mutualista>" & Trim(rw.Item("npremaat")) & "</regimen_numero_mutualista>"
                        Else
                            VU_ELE_PRE_MAAT = "<regimen_numero_mutualista/>"
                        End If
                    Else
                        VU_ELE_REGIMEN = "<cod_tipo_regimen>RETA</cod_tipo_regimen>"
                    End If
                End If
                Call F_IntroVectorString(vContenido, VU_ELE_REGIMEN)
                Call F_IntroVectorString(vContenido, VU_ELE_PRE_MAAT)
                Call F_IntroVectorString(vContenido, "</datos_prevision_social>")

                Call F_IntroVectorString(vContenido, "</Colegiado>")


                ' Only a completed row sets this. Messages collected in vErrores or vAviso do not
                ' change the result.
                vCorrecto = True
            Next
            dt = Nothing
            cmaux = Nothing
            ' The write happens once, after the loop, with OpenMode.Append: the VB file mode that
            ' adds to the end of an existing file rather than replacing it.
            Call F_VolcadoValores(discoXML, vContenido, OpenMode.Append, 0)


        Catch ex As Exception
            ' Any exception ends the build: a closed connection, a missing column, an
            ' unconvertible flag or an unallocated message array. It is logged under
            ' Incidencia-272-7 and the result becomes False. The file write is skipped because it
            ' is the last step inside the Try, while messages already added to vErrores and vAviso
            ' stay there.
            AlmacenarERROR("Incidencia-272-7", ex.Message, "Procesar disco Ventanilla Unica", False)
            vCorrecto = False
        End Try

        Vu_MaquetarColegiados = vCorrecto
    End Function

End Module

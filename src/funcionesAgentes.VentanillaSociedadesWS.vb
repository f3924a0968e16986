' Builds the XML fragments that describe one professional society, read from the colegiados table
' by its code, and appends them in output order to the caller's string array through
' F_IntroVectorString. Missing mandatory data is reported in vErrores and missing optional data in
' vAviso, each grown by one slot per message, while defaults or empty elements keep the fragment
' sequence complete. Besides the main row, the function queries pueblos through LanzarSQL_String
' for municipality and province codes, and an extranet Colegiados table over cnExtranet for
' credentials. It also reads SociedadColegiados for the members. The cn and cnExtranet connections
' must already be open, because every query runs ExecuteReader on them directly.
Imports System.Data.SqlClient
Imports System.Xml.XPath

Partial Module funcionesAgentes


    ''' <summary>
    ''' Returns True once a matching row has been fully laid out, and False when no row matches or
    ''' an exception is caught. vErrores and vAviso must arrive as initialised arrays, because
    ''' UBound on Nothing throws and the Catch would turn that into a False result. The order of the
    ''' F_IntroVectorString calls below is the element order of the output, so new elements must be
    ''' inserted at their intended position.
    ''' </summary>
    Public Function Vu_MaquetarSociedadesWS(ByVal CODIGO As Long, ByRef vecString() As String,
                                            ByRef vErrores() As String, ByRef vAviso() As String) As Boolean
        Dim cmd As New SqlCommand()

        Dim dt As New DataTable

        Try

            Dim SQL As String
            ' CODIGO is a Long, so the concatenated text is always a plain number.
            SQL = "Select * from colegiados where ccolegiado=" & CODIGO
            cmd = New SqlCommand(SQL, cn)
            dt.Load(cmd.ExecuteReader)
            ' vecString is reset at the start of each row, so if several rows matched, only the
            ' last row's fragments would remain.
            For Each row As DataRow In dt.Rows

                'limpiamos el array
                ReDim vecString(0)


                Dim wDNI As Long = row.Item("cColegiado")

                'CIF
                If Not IsDBNull(row.Item("DNI")) Then
                    ' A null DNI writes no cif element at all, unlike most later fields, which
                    ' fall back to an empty or default element.
                    F_IntroVectorString(vecString, "<cif>" & Trim(row.Item("DNI")) & "</cif>")
                Else
                    ' Append pattern used for every message: grow by one and write at the new last
                    ' index. If UBound is 0, the array grows to index 1 and the message lands
                    ' there, leaving slot 0 as the caller left it.
                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    vErrores(UBound(vErrores)) = "Sociedad Colegial " & row.Item("cColegiadoOficial") & " no tiene asignado el CIF"
                End If
                'Nombre
                Dim vuNombre As String = "<razon_social/>"
                ' A missing name still writes an empty razon_social so the sequence stays intact,
                ' but it is recorded as an error.
                If Not IsDBNull(row.Item("Nombre")) Then
                    vuNombre = "<razon_social>" & System.Security.SecurityElement.Escape(Trim(row.Item("Nombre"))) & "</razon_social>"
                Else
                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    vErrores(UBound(vErrores)) = "Sociedad Colegial " & row.Item("cColegiadoOficial") & " no tiene asignado el nombre en su ficha VENTANILLA UNICA"
                End If
                F_IntroVectorString(vecString, vuNombre)
                ' cColegiadoOficial is read without a null check. A DBNull here fails the string
                ' conversion inside Trim, and the Catch then returns False.
                F_IntroVectorString(vecString, "<num_reg_colegio>" & Trim(row.Item("cColegiadoOficial")) & "</num_reg_colegio>")
                'mercantil
                Dim vuMercantil As String = "<num_reg_mercantil/>"
                If Not IsDBNull(row.Item("vuNumRegMercantil")) Then
                    vuMercantil = "<num_reg_mercantil>" & Trim(row.Item("vuNumRegMercantil")) & "</num_reg_mercantil>"
                End If
                F_IntroVectorString(vecString, vuMercantil)
                'fecha de escritura
                Dim vuFechaEscritura As String = "<fecha_escritura_constitucion>1900-01-01</fecha_escritura_constitucion>"
                If Not IsDBNull(row.Item("vuFechaEscritura")) Then
                    vuFechaEscritura = "<fecha_escritura_constitucion>" & Funcion_XsdDateTime(Trim(row.Item("vuFechaEscritura"))) & "</fecha_escritura_constitucion>"
                Else
                    ReDim Preserve vAviso(UBound(vAviso) + 1)
                    vAviso(UBound(vAviso)) = "Sociedad Colegial " & row.Item("cColegiadoOficial") & " no tiene Fecha Escritura Constitucion. Por defecto (1/1/1900)"

                End If
                F_IntroVectorString(vecString, vuFechaEscritura)
                'nproto
                Dim vuNumProto As String = "<num_orden_protocolo>_</num_orden_protocolo>"
                If Not IsDBNull(row.Item("vuordenprotocolo")) Then
                    vuNumProto = "<num_orden_protocolo>" & Trim(row.Item("vuordenprotocolo")) & "</num_orden_protocolo>"
                Else
                    ReDim Preserve vAviso(UBound(vAviso) + 1)
                    vAviso(UBound(vAviso)) = "Sociedad Colegial " & row.Item("cColegiadoOficial") & " no tiene Nº de Orden de Protocolo"

                End If
                F_IntroVectorString(vecString, vuNumProto)
                'notario
                Dim vuNotario As String = "<notario_autorizante>_</notario_autorizante>"
                If Not IsDBNull(row.Item("vuNotarioAutorizante")) Then
                    vuNotario = "<notario_autorizante>" & System.Security.SecurityElement.Escape(Trim(row.Item("vuNotarioAutorizante"))) & "</notario_autorizante>"
                Else
                    ReDim Preserve vAviso(UBound(vAviso) + 1)
                    vAviso(UBound(vAviso)) = "Sociedad Colegial " & row.Item("cColegiadoOficial") & " no tiene Notario"

                End If
                F_IntroVectorString(vecString, vuNotario)

                'direccion correspondencia
                Dim VUDomcorres As String = ""
                Dim VUDomfiscal As String = ""
                Dim vucp As String = ""
                Dim vupoblacion As String = ""
                Dim vucodpob As String = "000"
                Dim vucodprovincia As String
                ' Correspondence and fiscal addresses are built in parallel from the same columns
                ' and differ only in their wrapping tag. Each child goes on its own line through
                ' vbCrLf, and each whole address is later passed to F_IntroVectorString as one
                ' multi-line entry.
                VUDomcorres = VUDomcorres & "<direccion_correspondencia>"
                ' The street type code is always CL, whatever the stored address holds.
                VUDomcorres = VUDomcorres & vbCrLf & "<cod_tipo_via>CL</cod_tipo_via>"
                VUDomfiscal = VUDomfiscal & "<direccion_fiscal>"
                VUDomfiscal = VUDomfiscal & vbCrLf & "<cod_tipo_via>CL</cod_tipo_via>"
                If Not IsDBNull(row.Item("vuDomicilio")) Then
                    VUDomcorres = VUDomcorres & vbCrLf & "<nom_via>" & System.Security.SecurityElement.Escape(Trim(row.Item("vuDomicilio"))) & "</nom_via>"
                    VUDomfiscal = VUDomfiscal & vbCrLf & "<nom_via>" & System.Security.SecurityElement.Escape(Trim(row.Item("vuDomicilio"))) & "</nom_via>"

                Else
                    ' Only a missing street is an error. Missing postal code, town or province
                    ' description just produce empty elements.
                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    vErrores(UBound(vErrores)) = "Sociedad Colegial " & row.Item("cColegiadoOficial") & " no tiene asignado el DOMICILIO"
                    VUDomcorres = VUDomcorres & vbCrLf & "<nom_via/>"
                    VUDomfiscal = VUDomfiscal & vbCrLf & "<nom_via/>"
                End If

                If Not IsDBNull(row.Item("vuCP")) Then
                    VUDomcorres = VUDomcorres & vbCrLf & "<cod_postal>" & Trim(row.Item("vuCP")) & "</cod_postal>"
                    VUDomfiscal = VUDomfiscal & vbCrLf & "<cod_postal>" & Trim(row.Item("vuCP")) & "</cod_postal>"
                    ' Trimmed copies of postal code and town are kept for the pueblos lookup. They
                    ' stay "" when the column is null.
                    vucp = Trim(row.Item("vuCP"))
                Else
                    VUDomcorres = VUDomcorres & vbCrLf & "<cod_postal/>"
                    VUDomfiscal = VUDomfiscal & vbCrLf & "<cod_postal/>"
                End If

                If Not IsDBNull(row.Item("vupoblacion")) Then
                    VUDomcorres = VUDomcorres & vbCrLf & "<poblacion>" & Trim(row.Item("vupoblacion")) & "</poblacion>"
                    VUDomfiscal = VUDomfiscal & vbCrLf & "<poblacion>" & Trim(row.Item("vupoblacion")) & "</poblacion>"
                    vupoblacion = Trim(row.Item("vupoblacion"))

                Else
                    VUDomcorres = VUDomcorres & vbCrLf & "<poblacion/>"
                    VUDomfiscal = VUDomfiscal & vbCrLf & "<poblacion/>"

                End If

                ' Both postal code and town must be non-empty to look up the codes. Otherwise both
                ' code elements are written empty and an error is recorded.
                If (vupoblacion <> "" And vucp <> "") Then

                    ' Single quotes are doubled so the values can sit inside the SQL literals. The
                    ' result is compared with the text "NULL", which this code treats as the
                    ' no-match answer from LanzarSQL_String.
                    vucodpob = LanzarSQL_String("Select codigo_municipio FROM pueblos WHERE CP='" & Replace(vucp, "'", "''") &
                                                "' AND POBLACION='" & Replace(vupoblacion, "'", "''") & "'", "cn")
                    If vucodpob <> "NULL" Then
                        ' Mid keeps at most the first three characters, so a returned "0791" is
                        ' written as "079", and a shorter value is written whole.
                        VUDomcorres = VUDomcorres & vbCrLf & "<cod_municipio>" & Mid(vucodpob, 1, 3) & "</cod_municipio>"
                        VUDomfiscal = VUDomfiscal & vbCrLf & "<cod_municipio>" & Mid(vucodpob, 1, 3) & "</cod_municipio>"
                    Else
                        ' A town not found in pueblos still yields 000 and records no error.
                        VUDomcorres = VUDomcorres & vbCrLf & "<cod_municipio>000</cod_municipio>"
                        VUDomfiscal = VUDomfiscal & vbCrLf & "<cod_municipio>000</cod_municipio>"
                    End If

                    ' Same WHERE as the municipality lookup, run a second time to fetch the
                    ' province column.
                    vucodprovincia = LanzarSQL_String("Select codigo_provincia FROM pueblos WHERE CP='" & Replace(vucp, "'", "''") &
                    "' AND POBLACION='" & Replace(vupoblacion, "'", "''") & "'", "cn")
                    If vucodprovincia <> "NULL" Then
                        VUDomcorres = VUDomcorres & vbCrLf & "<cod_provincia>" & vucodprovincia & "</cod_provincia>"
                        VUDomfiscal = VUDomfiscal & vbCrLf & "<cod_provincia>" & vucodprovincia & "</cod_provincia>"

                    Else
                        ' Fallback province is the first two characters of the postal code:
                        ' "46001" gives "46".
                        vucodprovincia = Mid(vucp, 1, 2)
                        VUDomcorres = VUDomcorres & vbCrLf & "<cod_provincia>" & vucodprovincia & "</cod_provincia>"
                        VUDomfiscal = VUDomfiscal & vbCrLf & "<cod_provincia>" & vucodprovincia & "</cod_provincia>"

                    End If

                Else
                    VUDomcorres = VUDomcorres & vbCrLf & "<cod_municipio/>"
                    VUDomcorres = VUDomcorres & vbCrLf & "<cod_provincia/>"
                    VUDomfiscal = VUDomfiscal & vbCrLf & "<cod_municipio/>"
                    VUDomfiscal = VUDomfiscal & vbCrLf & "<cod_provincia/>"
                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    vErrores(UBound(vErrores)) = "Sociedad Colegial " & row.Item("cColegiadoOficial") & " no tiene asignado codigo de poblacion correcto"
                End If
                If Not IsDBNull(row.Item("vuprovincia")) Then
                    VUDomcorres = VUDomcorres & vbCrLf & "<desc_provincia>" & Trim(row.Item("vuprovincia")) & "</desc_provincia>"
                    VUDomfiscal = VUDomfiscal & vbCrLf & "<desc_provincia>" & Trim(row.Item("vuprovincia")) & "</desc_provincia>"
                Else
                    VUDomcorres = VUDomcorres & vbCrLf & "<desc_provincia/>"
                    VUDomfiscal = VUDomfiscal & vbCrLf & "<desc_provincia/>"
                End If

                ' Country is always ES. The closing tags finish both address blocks before they
                ' are appended.
                VUDomcorres = VUDomcorres & vbCrLf & "<cod_pais>ES</cod_pais>"
                VUDomcorres = VUDomcorres & vbCrLf & "</direccion_correspondencia>"
                VUDomfiscal = VUDomfiscal & vbCrLf & "<cod_pais>ES</cod_pais>"
                VUDomfiscal = VUDomfiscal & vbCrLf & "</direccion_fiscal>"

                'Introducimos las dos direcciones
                F_IntroVectorString(vecString, VUDomcorres)
                F_IntroVectorString(vecString, VUDomfiscal)

                If Not IsDBNull(row.Item("vuFormaJuridica")) Then
                    F_IntroVectorString(vecString, "<cod_forma_juridica>" & Trim(row.Item("vuFormaJuridica")) & "</cod_forma_juridica>")
                Else
                    F_IntroVectorString(vecString, "<cod_forma_juridica/>")
                End If

                ' The mercantile registry code is always written empty.
                F_IntroVectorString(vecString, "<cod_reg_mercantil/>")

                F_IntroVectorString(vecString, "<datos_acreditacion>")
                Dim cmd2 As New SqlCommand()
                Dim dt2 As New DataTable

                ' Defaults used when the extranet has no value: login is the DNI and password is
                ' the official number, both from the main row.
                Dim vulogin As String = "<login>" & row.Item("DNI") & "</login>"
                Dim VUUSUARIO As String = ""
                Dim vupassword As String = "<password>" & row.Item("cColegiadoOficial") & "</password>"
                Dim vUPASS As String = ""


                SQL = "Select * From Colegiados WHERE " &
                "CColegiadoOficial=@cColegiadoOficial"
                ' The extranet lookup is keyed by the official number as text, passed as a
                ' parameter on the separate cnExtranet connection.
                cmd2 = New SqlCommand(SQL, cnExtranet)
                cmd2.Parameters.AddWithValue("@cColegiadoOficial", row.Item("cColegiadoOficial").ToString())
                dt2.Load(cmd2.ExecuteReader)

                If dt2.Rows.Count > 0 Then
                    ' With several extranet rows, each of user and password independently keeps
                    ' the last non-null value seen.
                    For Each row2 As DataRow In dt2.Rows
                        If Not IsDBNull(row2.Item("Usuario")) Then
                            VUUSUARIO = Trim(row2.Item("Usuario"))
                        End If
                        If Not IsDBNull(row2.Item("clave")) Then
                            vUPASS = Trim(row2.Item("clave"))
                        End If
                    Next
                End If

                cmd2 = Nothing
                dt2 = Nothing

                If VUUSUARIO <> "" Then
                    vulogin = "<login>" & VUUSUARIO & "</login>"

                End If

                'si tiene pass

                If vUPASS <> "" Then
                    ' Only a password taken from the extranet goes through Encriptar and
                    ' lower-casing. The official-number default is written as it is.
                    vUPASS = LCase(Encriptar(vUPASS))
                    vupassword = "<password>" & vUPASS & "</password>"

                End If

                F_IntroVectorString(vecString, vulogin)

                F_IntroVectorString(vecString, vupassword)
                ' The failure counter is always sent as 0.
                F_IntroVectorString(vecString, "<num_fallos>0</num_fallos>")
                F_IntroVectorString(vecString, "</datos_acreditacion>")

                F_IntroVectorString(vecString, "<cod_entidad>" & F_CodigoColegio() & "</cod_entidad>")
                ' Each contact field below follows the same rule. The value is written only when
                ' its vucddatos_ flag is non-null and true and the value itself is non-null, and
                ' the matching Boolean records whether it was written.
                Dim vuTelefono1 As Boolean = False
                'Telefono 1
                Dim VUTelefono As String = "<telefono_1/>"
                If Not IsDBNull(row.Item("vucddatos_Telefono")) Then
                    ' The flag column's value is converted implicitly to Boolean here, so it must
                    ' hold something convertible, such as a bit.
                    If row.Item("vucddatos_Telefono") Then
                        If Not IsDBNull(row.Item("vuTelefono1")) Then
                            VUTelefono = "<telefono_1>" & Trim(row.Item("vuTelefono1")) & "</telefono_1>"
                            vuTelefono1 = True
                        End If
                    End If
                End If
                F_IntroVectorString(vecString, VUTelefono)
                Dim vuTelefono2 As Boolean = False
                'Telefono 2
                VUTelefono = "<telefono_2/>"
                If Not IsDBNull(row.Item("vucddatos_Movil")) Then
                    If row.Item("vucddatos_Movil") Then
                        If Not IsDBNull(row.Item("vuTelefono2")) Then
                            VUTelefono = "<telefono_2>" & Trim(row.Item("vuTelefono2")) & "</telefono_2>"
                            vuTelefono2 = True
                        End If
                    End If
                End If

                F_IntroVectorString(vecString, VUTelefono)
                Dim vuCesionFax As Boolean = False
                'FAX
                Dim VUFax As String = "<fax/>"

                If Not IsDBNull(row.Item("vucddatos_Fax")) Then
                    If row.Item("vucddatos_Fax") Then
                        If Not IsDBNull(row.Item("vuFax")) Then
                            VUFax = "<fax>" & Trim(row.Item("vuFax")) & "</fax>"
                            vuCesionFax = True
                        End If
                    End If
                End If

                F_IntroVectorString(vecString, VUFax)
                Dim vuCesionMail As Boolean = False
                'EMAIL
                Dim VUMail As String = "<email/>"

                If Not IsDBNull(row.Item("vucddatos_Email")) Then
                    If row.Item("vucddatos_Email") Then
                        If Not IsDBNull(row.Item("vuEmail")) Then
                            VUMail = "<email>" & Trim(row.Item("vuEmail")) & "</email>"
                            vuCesionMail = True
                        End If
                    End If
                End If

                F_IntroVectorString(vecString, VUMail)
                Dim vuCesionWeb As Boolean = False
                'WEB
                Dim VUWeb As String = "<url/>"

                If Not IsDBNull(row.Item("vucddatos_URL")) Then
                    If row.Item("vucddatos_URL") Then
                        If Not IsDBNull(row.Item("vuWEB")) Then
                            VUWeb = "<url>" & System.Security.SecurityElement.Escape(Trim(row.Item("vuWEB"))) & "</url>"
                            vuCesionWeb = True
                        End If
                    End If
                End If

                F_IntroVectorString(vecString, VUWeb)
                ' The cesion_ elements repeat the five Booleans. True.ToString gives "True", and
                ' LCase turns it into "true".
                F_IntroVectorString(vecString, "<cesion_telf1>" & LCase(vuTelefono1.ToString) & "</cesion_telf1>")

                F_IntroVectorString(vecString, "<cesion_telf2>" & LCase(vuTelefono2.ToString) & "</cesion_telf2>")
                F_IntroVectorString(vecString, "<cesion_fax>" & LCase(vuCesionFax.ToString) & "</cesion_fax>")

                F_IntroVectorString(vecString, "<cesion_email>" & LCase(vuCesionMail.ToString) & "</cesion_email>")

                F_IntroVectorString(vecString, "<cesion_url>" & LCase(vuCesionWeb.ToString) & "</cesion_url>")
                ' fecha_baja appears only when SITUACION equals BAJA in any letter case. In every
                ' other state the element is left out entirely.
                If Not IsDBNull(row.Item("SITUACION")) Then
                    If UCase(row.Item("SITUACION")) = "BAJA" Then
                        F_IntroVectorString(vecString, "<fecha_baja>" & Funcion_XsdDateTime(row.Item("fechabaja")) & "</fecha_baja>")

                    End If
                End If
                ' The bank account is always written empty.
                F_IntroVectorString(vecString, "<cuenta_banco/>")

                'Administrador y Sociedades
                Dim VUAdmin As String = ""
                Dim VUApeAdmin As String = ""
                ' The representatives list is opened when at least one administrator has both a
                ' name and a NIF, and is written as a single empty element otherwise. VB's And
                ' evaluates both sides, which is harmless here since IsDBNull has no side effects.
                If (Not IsDBNull(row.Item("vuAdministrador1")) And Not IsDBNull(row.Item("vuAdministrador1dni"))) Or
                            (Not IsDBNull(row.Item("vuAdministrador2")) And Not IsDBNull(row.Item("vuAdministrador2dni"))) Then
                    F_IntroVectorString(vecString, "<lista_representantes>")
                    ' An administrator is written only when both name and NIF are present. One
                    ' with just a name or just a NIF is silently skipped.
                    If (Not IsDBNull(row.Item("vuAdministrador1")) And Not IsDBNull(row.Item("vuAdministrador1dni"))) Then
                        F_IntroVectorString(vecString, "<Representante>")

                        If Not IsDBNull(row.Item("vuAdministrador1dni")) Then
                            F_IntroVectorString(vecString, "<nif>" & Trim(row.Item("vuAdministrador1dni")) & "</nif>")
                        End If
                        If Not IsDBNull(row.Item("vuAdministrador1")) Then
                            ' The full name is split by SacarNombre and SacarApellidos. An empty
                            ' part records an error and omits that element, so a Representante can
                            ' end up without apellidos or nombre.
                            VUAdmin = SacarNombre(row.Item("vuAdministrador1"))
                            VUApeAdmin = SacarApellidos(row.Item("vuAdministrador1"))
                            If VUApeAdmin <> "" Then
                                F_IntroVectorString(vecString, "<apellidos>" & System.Security.SecurityElement.Escape(Trim(VUApeAdmin)) & "</apellidos>")
                            Else
                                ReDim Preserve vErrores(UBound(vErrores) + 1)
                                vErrores(UBound(vErrores)) = "El Administrador " & row.Item("vuAdministrador1") & " de la sociedad " & row.Item("NOMBRE") & " no tiene un formato de Apellido correcto"
                            End If
                            If VUAdmin <> "" Then
                                F_IntroVectorString(vecString, "<nombre>" & System.Security.SecurityElement.Escape(Trim(VUAdmin)) & "</nombre>")
                            Else
                                ReDim Preserve vErrores(UBound(vErrores) + 1)
                                vErrores(UBound(vErrores)) = "El Administrador " & row.Item("vuAdministrador1") & " de la sociedad " & row.Item("NOMBRE") & " no tiene un formato de Nombre correcto"
                            End If

                        End If
                        F_IntroVectorString(vecString, "</Representante>")


                    End If
                    ' The second administrator follows exactly the same rules, reusing VUAdmin and
                    ' VUApeAdmin, which are reassigned before use.
                    If (Not IsDBNull(row.Item("vuAdministrador2")) And Not IsDBNull(row.Item("vuAdministrador2dni"))) Then
                        F_IntroVectorString(vecString, "<Representante>")

                        If Not IsDBNull(row.Item("vuAdministrador2dni")) Then
                            F_IntroVectorString(vecString, "<nif>" & Trim(row.Item("vuAdministrador2dni")) & "</nif>")
                        End If
                        If Not IsDBNull(row.Item("vuAdministrador2")) Then
                            VUAdmin = SacarNombre(row.Item("vuAdministrador2"))
                            VUApeAdmin = SacarApellidos(row.Item("vuAdministrador2"))

                            If VUApeAdmin <> "" Then
                                F_IntroVectorString(vecString, "<apellidos>" & System.Security.SecurityElement.Escape(Trim(VUApeAdmin)) & "</apellidos>")
                            Else
                                ReDim Preserve vErrores(UBound(vErrores) + 1)
                                vErrores(UBound(vErrores)) = "El Administrador " & row.Item("vuAdministrador2") & " de la sociedad " & row.Item("NOMBRE") & " no tiene un formato de Apellido correcto"
                            End If
                            If VUAdmin <> "" Then
                                F_IntroVectorString(vecString, "<nombre>" & System.Security.SecurityElement.Escape(Trim(VUAdmin)) & "</nombre>")
                            Else
                                ReDim Preserve vErrores(UBound(vErrores) + 1)
                                vErrores(UBound(vErrores)) = "El Administrador " & row.Item("vuAdministrador2") & " de la sociedad " & row.Item("NOMBRE") & " no tiene un formato de Nombre correcto"

                            End If

                        End If
                        F_IntroVectorString(vecString, "</Representante>")
                    End If
                    F_IntroVectorString(vecString, "</lista_representantes>")
                Else
                    F_IntroVectorString(vecString, "<lista_representantes/>")
                End If

                'colegiados para habilitar
                F_IntroVectorString(vecString, "<lista_socios>")

                Dim cmd4 As New SqlCommand()
                Dim dt4 As New DataTable
                'vemos si necesitamos los datos de los colegiados de la sociedad y su nombre
                SQL = "SELECT * From SociedadColegiados,Colegiados WHERE " &
                "CodColegiado=ccolegiado and codSociedad=" & CODIGO

                ' Members are the Colegiados rows linked through SociedadColegiados to this
                ' society's CODIGO. With none, lista_socios is written as an open and close pair
                ' with no Socio inside.
                cmd4 = New SqlCommand(SQL, cn)
                dt4.Load(cmd4.ExecuteReader)
                Dim VUAdmin4 As String = ""
                Dim VUApeAdmin4 As String = ""
                For Each row4 As DataRow In dt4.Rows
                    F_IntroVectorString(vecString, "<Socio>")
                    ' A member without DNI is still written, just without its nif element.
                    If Not IsDBNull(row4.Item("DNI")) Then
                        F_IntroVectorString(vecString, "<nif>" & Trim(row4.Item("DNI")) & "</nif>")
                    End If

                    'Tenemos que sacar Nombre, Apellido1 y Apellido2
                    VUAdmin4 = SacarNombre(row4.Item("NOMBRE"))
                    ' Member names are split like administrators' names. Errors here quote the
                    ' member's full NOMBRE.
                    VUApeAdmin4 = SacarApellidos(row4.Item("NOMBRE"))
                    If VUApeAdmin4 <> "" Then
                        F_IntroVectorString(vecString, "<apellidos>" & System.Security.SecurityElement.Escape(Trim(VUApeAdmin4)) & "</apellidos>")
                    Else
                        ReDim Preserve vErrores(UBound(vErrores) + 1)
                        vErrores(UBound(vErrores)) = "El Colegiado " & row4.Item("NOMBRE") & " no tiene un formato de Apellido correcto"
                    End If
                    If VUAdmin4 <> "" Then
                        F_IntroVectorString(vecString, "<nombre>" & System.Security.SecurityElement.Escape(Trim(VUAdmin4)) & "</nombre>")

                    Else
                        ReDim Preserve vErrores(UBound(vErrores) + 1)
                        vErrores(UBound(vErrores)) = "El Colegiado " & row4.Item("NOMBRE") & " no tiene un formato de Nombre correcto"
                    End If

                    F_IntroVectorString(vecString, "</Socio>")


                Next


                dt4 = Nothing
                cmd4 = Nothing

                F_IntroVectorString(vecString, "</lista_socios>")

                ' Qualifications are always sent as an empty list.
                F_IntroVectorString(vecString, "<lista_habilitaciones/>")


                'Seguros
                F_IntroVectorString(vecString, "<datos_seguro>")
                Dim vucompania As String = ""
                Dim vuCodSeguro As String = ""

                ' Insurer code: conmusat true with MusaatPlus equal to one of the three listed
                ' values gives M. Conmusat true with any other non-null MusaatPlus gives O. For
                ' example, "Plus" gives M and "Other" gives O.
                If Not IsDBNull(row.Item("conmusat")) Then
                    If row.Item("conmusat") Then
                        If Not IsDBNull(row.Item("MusaatPlus")) Then
                            If row.Item("MusaatPlus") = "MUSAAT" Then
                                vucompania = "M"
                            End If
                            If row.Item("MusaatPlus") = "Básica" Then
                                vucompania = "M"
                            End If
                            If row.Item("MusaatPlus") = "Plus" Then
                                vucompania = "M"
                            End If
                            If vucompania = "" Then
                                vucompania = "O"
                            End If

                        End If
                    End If
                End If
                ' A null or false conmusat, or a null MusaatPlus, leaves the code empty. It then
                ' becomes N with a warning.
                If vucompania = "" Then
                    ReDim Preserve vAviso(UBound(vAviso) + 1)
                    vAviso(UBound(vAviso)) = "Sociedad Colegial " & row.Item("cColegiadoOficial") & " No Tiene Compañia"
                    vucompania = "N"
                End If
                F_IntroVectorString(vecString, "<companiaSRC>" & vucompania & "</companiaSRC>")


                ' observaciones is written only for M or O. Both codes can arise only from a
                ' non-null MusaatPlus, so Escape never receives DBNull here.
                If vucompania = "M" Or vucompania = "O" Then
                    F_IntroVectorString(vecString, "<observaciones>" & System.Security.SecurityElement.Escape(row.Item("MusaatPlus")) & "</observaciones>")

                End If


                F_IntroVectorString(vecString, "</datos_seguro>")

                ' The result is set to True at the end of each processed row, so a mid-row
                ' exception still yields False through the Catch.
                Vu_MaquetarSociedadesWS = True
            Next  'colegiados
            dt = Nothing
            cmd = Nothing

        Catch ex As Exception
            ' Any failure is logged with a fixed incident code and the exception text, and False
            ' is returned. vecString, vErrores and vAviso keep whatever was appended before the
            ' failure.
            AlmacenarERROR("Incidencia-371-8", ex.Message, "Procesar disco Ventanilla Unica", False)

            Vu_MaquetarSociedadesWS = False
        End Try

    End Function

End Module

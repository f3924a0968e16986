' Builds one XML record per company row of the colegiados table selected by CODIGO, for the
' Ventanilla export, and reports data problems through two caller-owned arrays. For each matching
' row, the lines of a Sociedad element are collected in vDatos by calling F_IntroVectorString in
' the order the elements must appear: identity, registry and deed data, two address blocks,
' credentials, contact channels with their consent flags, representatives, members and insurance.
' Extra lookups go to the pueblos table and the SociedadColegiados join through cn, and to the
' Colegiados table through cnExtranet. Gaps that make the record unusable are appended to
' vErrores. Gaps that are filled with defaults are appended to vAviso. At the end the buffer is
' handed to F_VolcadoValores with discoXML, and any exception is logged and turns into a False
' result.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Math
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.Drawing.Printing
Imports ClosedXML.Excel
Partial Module funcionesAgentes
    ''' <summary>
    ''' CODIGO is the ccolegiado key of the company, and discoXML is the destination passed to
    ''' F_VolcadoValores. vErrores and vAviso are grown in place with ReDim Preserve on UBound + 1,
    ''' so the caller must pass arrays that are already dimensioned; on an unallocated array UBound
    ''' throws, and the Catch block turns that into a False result. The function returns True once
    ''' at least one row has been laid out without an exception.
    ''' </summary>
    Public Function Vu_MaquetarSociedades(ByVal CODIGO As Long, ByVal discoXML As String, ByRef vErrores() As String, ByRef vAviso() As String) As Boolean

        '      codigo=Exportar a Ventanilla
        Dim cmdMaestro As New SqlCommand
        Dim TablaMaestro As New DataTable
        Dim strSQL As String
        Dim cmd As SqlCommand
        Dim RsQRY As String
        Dim sSql As String
        Dim RtData, cmd1 As SqlCommand
        Dim RsDat, RSbsq As String
        Dim vTabla As String = ""
        Dim Trad As String
        Dim TablaDatos, TablaBusca As DataTable
        Dim dWrite As String
        Dim nombre As String
        Dim Filero As String
        Dim item As String
        Dim empleado As String
        Dim vCuenta As String = ""
        Dim VPais As String = ""
        Dim vTUR, vBanco, vVigencia As String
        Try


            '******************************************************************
            '   CREO EL XML DE DATOS
            Dim vRepre() As String
            Dim RtdRepre As DataRow
            ' CODIGO is a Long and is concatenated directly into the filter. Every row matching
            ' the key goes through the loop below.
            strSQL = "Select * from colegiados where ccolegiado=" & CODIGO
            cmdMaestro = New SqlCommand(strSQL, cn)
            TablaMaestro.Load(cmdMaestro.ExecuteReader)
            Dim vDatos() As String
            Dim RtaMaestro As DataRow
            Dim vReg As Long
            Dim cIsp As String
            Dim dVoces As Boolean
            Dim lPogeo, lEntrar, lCorreo, lWeb As Boolean
            For Each RtaMaestro In TablaMaestro.Rows
                ' The buffer is reset for each row, and its first slot holds the opening Sociedad
                ' tag. The following calls append the child elements after it.
                ReDim vDatos(0)
                vDatos(0) = "<Sociedad>"
                vReg = (RtaMaestro.Item("cColegiado"))

                ' A missing CIF adds an entry to vErrores and writes no cif element at all. Most
                ' other fields fall back to an empty element instead.
                If Not IsDBNull(RtaMaestro.Item("DNI")) Then
                    F_IntroVectorString(vDatos, "<cif>" & Trim(RtaMaestro.Item("DNI")) & "</cif>")
                Else
                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    vErrores(UBound(vErrores)) = "Sociedad Colegial " & RtaMaestro.Item("cColegiadoOficial") & " no tiene asignado el CIF"
                End If
                ' SecurityElement.Escape replaces <, >, &, quote and apostrophe with XML entities,
                ' so a company name such as "A & B" is written as "A &amp; B". The empty element
                ' stays in place when the name is null.
                Dim vN As String = "<razon_social/>"
                If Not IsDBNull(RtaMaestro.Item("Nombre")) Then
                    vN = "<razon_social>" & System.Security.SecurityElement.Escape(Trim(RtaMaestro.Item("Nombre"))) & "</razon_social>"
                Else
                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    vErrores(UBound(vErrores)) = "Sociedad Colegial " & RtaMaestro.Item("cColegiadoOficial") & " no tiene asignado el nombre en su ficha VENTANILLA UNICA"
                End If
                F_IntroVectorString(vDatos, vN)
                F_IntroVectorString(vDatos, "<num_reg_colegio>" & Trim(RtaMaestro.Item("cColegiadoOficial")) & "</num_reg_colegio>")
                ' The commercial registry number is optional. A null value produces the
                ' self-closing element and no message.
                Dim VF As String = "<num_reg_mercantil/>"
                If Not IsDBNull(RtaMaestro.Item("vuNumRegMercantil")) Then VF = "<num_reg_mercantil>" & Trim(RtaMaestro.Item("vuNumRegMercantil")) & "</num_reg_mercantil>"
                F_IntroVectorString(vDatos, VF)

                ' A missing deed date is written as 1900-01-01 and only raises a warning in
                ' vAviso, not an error. When a date is present, it is formatted by
                ' Funcion_XsdDateTime.
                Dim precio As String = "<fecha_escritura_constitucion>1900-01-01</fecha_escritura_constitucion>"
                If Not IsDBNull(RtaMaestro.Item("vuFechaEscritura")) Then
                    precio = "<fecha_escritura_constitucion>" & Funcion_XsdDateTime(Trim(RtaMaestro.Item("vuFechaEscritura"))) & "</fecha_escritura_constitucion>"
                Else
                    ReDim Preserve vAviso(UBound(vAviso) + 1)
                    vAviso(UBound(vAviso)) = "Sociedad Colegial " & RtaMaestro.Item("cColegiadoOficial") & " no tiene Fecha Escritura Constitucion. Por defecto (1/1/1900)"
                End If

                F_IntroVectorString(vDatos, precio)
                ' The protocol number and the notary use an underscore as the filler value, and
                ' each raises a warning when its column is null.
                Dim vTVisita As String = "<num_orden_protocolo>_</num_orden_protocolo>"
                If Not IsDBNull(RtaMaestro.Item("vuordenprotocolo")) Then
                    vTVisita = "<num_orden_protocolo>" & Trim(RtaMaestro.Item("vuordenprotocolo")) & "</num_orden_protocolo>"
                Else
                    ReDim Preserve vAviso(UBound(vAviso) + 1)
                    vAviso(UBound(vAviso)) = "Sociedad Colegial " & RtaMaestro.Item("cColegiadoOficial") & " no tiene Nº de Orden de Protocolo"
                End If

                F_IntroVectorString(vDatos, vTVisita)
                Dim vHist As String = "<notario_autorizante>_</notario_autorizante>"
                If Not IsDBNull(RtaMaestro.Item("vuNotarioAutorizante")) Then
                    vHist = "<notario_autorizante>" & System.Security.SecurityElement.Escape(Trim(RtaMaestro.Item("vuNotarioAutorizante"))) & "</notario_autorizante>"
                Else
                    ReDim Preserve vAviso(UBound(vAviso) + 1)
                    vAviso(UBound(vAviso)) = "Sociedad Colegial " & RtaMaestro.Item("cColegiadoOficial") & " no tiene Notario"
                End If
                F_IntroVectorString(vDatos, vHist)
                ' DOMICILIO CORRESPONDIENTE 
                Dim vDomiCo As String = ""
                Dim vDomiFi As String = ""
                Dim vCodPob As String = ""
                Dim vCodProv As String = ""
                Dim vDomiFicP As String = ""
                Dim vDomiCPPro As String = ""
                Dim vDomiPoblePro As String = ""
                Dim vTipoVia As String = ""
                vTipoVia = "000"

                ' The correspondence and fiscal addresses are built in parallel from the same vu*
                ' columns, so the two blocks always carry identical contents. Both use the fixed
                ' street type CL.
                vDomiCo = vDomiCo & "<direccion_correspondencia>"
                vDomiCo = vDomiCo & vbNewLine & "<cod_tipo_via>CL</cod_tipo_via>"

                vDomiFi = vDomiFi & "<direccion_fiscal>"
                vDomiFi = vDomiFi & vbNewLine & "<cod_tipo_via>CL</cod_tipo_via>"

                If Not IsDBNull(RtaMaestro.Item("vuDomicilio")) Then
                    vDomiCo = vDomiCo & vbNewLine & "<nom_via>" & System.Security.SecurityElement.Escape(Trim(RtaMaestro.Item("vuDomicilio"))) & "</nom_via>"
                    vDomiFi = vDomiFi & vbNewLine & "<nom_via>" & System.Security.SecurityElement.Escape(Trim(RtaMaestro.Item("vuDomicilio"))) & "</nom_via>"
                Else
                    ' A missing street counts as an error, unlike the postal code, town and
                    ' province text, which only produce empty elements.
                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    vErrores(UBound(vErrores)) = "Sociedad Colegial " & RtaMaestro.Item("cColegiadoOficial") & " no tiene asignado el DOMICILIO"
                    vDomiCo = vDomiCo & vbNewLine & "<nom_via/>"
                    vDomiFi = vDomiFi & vbNewLine & "<nom_via/>"
                End If
                ' The trimmed postal code and town are kept in vDomiCPPro and vDomiPoblePro for
                ' the pueblos lookup below. They stay as empty strings when their columns are
                ' null.
                If Not IsDBNull(RtaMaestro.Item("vuCP")) Then
                    vDomiCo = vDomiCo & vbNewLine & "<cod_postal>" & Trim(RtaMaestro.Item("vuCP")) & "</cod_postal>"
                    vDomiFi = vDomiFi & vbNewLine & "<cod_postal>" & Trim(RtaMaestro.Item("vuCP")) & "</cod_postal>"
                    vDomiCPPro = Trim(RtaMaestro.Item("vuCP"))
                Else
                    vDomiCo = vDomiCo & vbNewLine & "<cod_postal/>"
                    vDomiFi = vDomiFi & vbNewLine & "<cod_postal/>"
                End If
                If Not IsDBNull(RtaMaestro.Item("vupoblacion")) Then
                    vDomiCo = vDomiCo & vbNewLine & "<poblacion>" & Trim(RtaMaestro.Item("vupoblacion")) & "</poblacion>"
                    vDomiFi = vDomiFi & vbNewLine & "<poblacion>" & Trim(RtaMaestro.Item("vupoblacion")) & "</poblacion>"
                    vDomiPoblePro = Trim(RtaMaestro.Item("vupoblacion"))
                Else
                    vDomiCo = vDomiCo & vbNewLine & "<poblacion/>"
                    vDomiFi = vDomiFi & vbNewLine & "<poblacion/>"
                End If
                ' The municipality and province codes are looked up only when both the postal code
                ' and the town are non-empty after trimming. Otherwise both elements are written
                ' empty and an error is recorded.
                If vDomiPoblePro <> "" And vDomiCPPro <> "" Then
                    ' Apostrophes are doubled so that a town name containing one stays inside the
                    ' SQL literal. The result is compared with the literal text "NULL", which is
                    ' treated as the no-match answer from LanzarSQL_String.
                    vCodPob = LanzarSQL_String("Select codigo_municipio FROM pueblos WHERE CP='" & Replace(vDomiCPPro, "'", "''") & "' AND POBLACION='" & Replace(vDomiPoblePro, "'", "''") & "'", "cn")
                    If vCodPob <> "NULL" Then
                        ' Only the first three characters of the municipality code are kept. For
                        ' example, a stored code of 28079 is written as 280.
                        vDomiCo = vDomiCo & vbNewLine & "<cod_municipio>" & Mid(vCodPob, 1, 3) & "</cod_municipio>"
                        vDomiFi = vDomiFi & vbNewLine & "<cod_municipio>" & Mid(vCodPob, 1, 3) & "</cod_municipio>"
                    Else
                        vDomiCo = vDomiCo & vbNewLine & "<cod_municipio>000</cod_municipio>"
                        vDomiFi = vDomiFi & vbNewLine & "<cod_municipio>000</cod_municipio>"
                    End If

                    ' The province code comes from a second query with the same postal code and
                    ' town filter as the municipality query.
                    vCodProv = LanzarSQL_String("Select codigo_provincia FROM pueblos WHERE CP='" & Replace(vDomiCPPro, "'", "''") & "' AND POBLACION='" & Replace(vDomiPoblePro, "'", "''") & "'", "cn")
                    If vCodProv <> "NULL" Then
                        vDomiCo = vDomiCo & vbNewLine & "<cod_provincia>" & vCodProv & "</cod_provincia>"
                        vDomiFi = vDomiFi & vbNewLine & "<cod_provincia>" & vCodProv & "</cod_provincia>"
                    Else
                        ' When pueblos has no match, the province code falls back to the first two
                        ' digits of the postal code. For example, postal code 28001 gives province
                        ' 28.
                        vCodProv = Mid(vDomiCPPro, 1, 2)
                        vDomiCo = vDomiCo & vbNewLine & "<cod_provincia>" & vCodProv & "</cod_provincia>"
                        vDomiFi = vDomiFi & vbNewLine & "<cod_provincia>" & vCodProv & "</cod_provincia>"
                    End If
                Else
                    vDomiCo = vDomiCo & vbNewLine & "<cod_municipio/>"
                    vDomiCo = vDomiCo & vbNewLine & "<cod_provincia/>"
                    vDomiFi = vDomiFi & vbNewLine & "<cod_municipio/>"
                    vDomiFi = vDomiFi & vbNewLine & "<cod_provincia/>"
                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    vErrores(UBound(vErrores)) = "Sociedad Colegial " & RtaMaestro.Item("cColegiadoOficial") & " no tiene asignado codigo de poblacion correcto"
                End If
                If Not IsDBNull(RtaMaestro.Item("vuprovincia")) Then
                    vDomiCo = vDomiCo & vbNewLine & "<desc_provincia>" & Trim(RtaMaestro.Item("vuprovincia")) & "</desc_provincia>"
                    vDomiFi = vDomiFi & vbNewLine & "<desc_provincia>" & Trim(RtaMaestro.Item("vuprovincia")) & "</desc_provincia>"
                Else
                    vDomiCo = vDomiCo & vbNewLine & "<desc_provincia/>"
                    vDomiFi = vDomiFi & vbNewLine & "<desc_provincia/>"
                End If

                ' The country code is fixed to ES in both address blocks.
                vDomiCo = vDomiCo & vbNewLine & "<cod_pais>ES</cod_pais>"
                vDomiCo = vDomiCo & vbNewLine & "</direccion_correspondencia>"

                vDomiFi = vDomiFi & vbNewLine & "<cod_pais>ES</cod_pais>"
                vDomiFi = vDomiFi & vbNewLine & "</direccion_fiscal>"

                F_IntroVectorString(vDatos, vDomiCo)
                F_IntroVectorString(vDatos, vDomiFi)

                If Not IsDBNull(RtaMaestro.Item("vuFormaJuridica")) Then
                    F_IntroVectorString(vDatos, "<cod_forma_juridica>" & Trim(RtaMaestro.Item("vuFormaJuridica")) & "</cod_forma_juridica>")
                Else
                    F_IntroVectorString(vDatos, "<cod_forma_juridica/>")
                End If
                ' The commercial registry code, the bank account, the qualifications list and,
                ' further down, other fixed elements are always written empty whatever the row
                ' holds.
                F_IntroVectorString(vDatos, "<cod_reg_mercantil/>")


                F_IntroVectorString(vDatos, "<datos_acreditacion>")

                ' The credentials block starts here. Its login and password default to values from
                ' the colegiados row and are replaced by extranet data when that data exists.
                cmd = New SqlCommand
                Dim TablaDato As New DataTable
                Dim RtdDato As DataRow

                ' The default login is the company DNI column and the default password is its
                ' official number, both written untrimmed.
                sSql = "<login>" & RtaMaestro.Item("DNI") & "</login>"
                RsDat = ""
                RsQRY = "<password>" & RtaMaestro.Item("cColegiadoOficial") & "</password>"
                dWrite = ""

                ' The extranet lookup runs on cnExtranet and is matched by the official number as
                ' a string parameter, not by the internal ccolegiado key.
                strSQL = "Select * From Colegiados WHERE CColegiadoOficial=@CColegiadoOficial"
                RtData = New SqlCommand(strSQL, cnExtranet)
                RtData.Parameters.AddWithValue("@CColegiadoOficial", RtaMaestro.Item("cColegiadoOficial").ToString)
                TablaDato.Load(RtData.ExecuteReader)
                If TablaDato.Rows.Count > 0 Then
                    ' When several extranet rows match, each non-null Usuario or clave overwrites
                    ' the previous one, so the last row wins for each field separately.
                    For Each RtdDato In TablaDato.Rows
                        If Not IsDBNull(RtdDato.Item("Usuario")) Then RsDat = Trim(RtdDato.Item("Usuario"))
                        If Not IsDBNull(RtdDato.Item("clave")) Then dWrite = Trim(RtdDato.Item("clave"))
                    Next
                End If
                RtData = Nothing
                TablaDato = Nothing
                If RsDat <> "" Then
                    sSql = "<login>" & RsDat & "</login>"
                End If
                ' The stored password is passed through Encriptar and then lowercased before it is
                ' placed in the password element. An empty or missing clave keeps the default
                ' password.
                If dWrite <> "" Then
                    dWrite = LCase(Encriptar(dWrite))
                    RsQRY = "<password>" & dWrite & "</password>"
                End If
                F_IntroVectorString(vDatos, sSql)
                F_IntroVectorString(vDatos, RsQRY)
                ' The failure counter is always written as 0.
                F_IntroVectorString(vDatos, "<num_fallos>0</num_fallos>")
                F_IntroVectorString(vDatos, "</datos_acreditacion>")
                ' The entity code comes from F_CodigoColegio and is the same for every company in
                ' the export.
                F_IntroVectorString(vDatos, "<cod_entidad>" & F_CodigoColegio() & "</cod_entidad>")


                ' ****************************************************************************************

                'telefono
                dVoces = False
                ' Each contact channel follows the same three checks: the consent column
                ' vucddatos_* is non-null, it converts to True, and the value column is non-null.
                ' Only then is the value written and its Boolean set. Failing any check leaves the
                ' self-closing element and False.
                vTVisita = "<telefono_1/>"
                If Not IsDBNull(RtaMaestro.Item("vucddatos_Telefono")) Then
                    If RtaMaestro.Item("vucddatos_Telefono") Then
                        If Not IsDBNull(RtaMaestro.Item("vuTelefono1")) Then
                            vTVisita = "<telefono_1>" & Trim(RtaMaestro.Item("vuTelefono1")) & "</telefono_1>"
                            dVoces = True
                        End If
                    End If
                End If
                ' The variables vTVisita and vHist are reused here for the phone numbers. Their
                ' earlier protocol and notary values were already pushed into vDatos, so
                ' overwriting them is harmless.
                F_IntroVectorString(vDatos, vTVisita)
                lEntrar = False
                vHist = "<telefono_2/>"
                If Not IsDBNull(RtaMaestro.Item("vucddatos_Movil")) Then
                    If RtaMaestro.Item("vucddatos_Movil") Then
                        If Not IsDBNull(RtaMaestro.Item("vuTelefono2")) Then
                            vHist = "<telefono_2>" & Trim(RtaMaestro.Item("vuTelefono2")) & "</telefono_2>"
                            lEntrar = True
                        End If
                    End If
                End If
                F_IntroVectorString(vDatos, vHist)
                lPogeo = False
                vTUR = "<fax/>"
                If Not IsDBNull(RtaMaestro.Item("vucddatos_Fax")) Then
                    If RtaMaestro.Item("vucddatos_Fax") Then
                        If Not IsDBNull(RtaMaestro.Item("vuFax")) Then
                            vTUR = "<fax>" & Trim(RtaMaestro.Item("vuFax")) & "</fax>"
                            lPogeo = True
                        End If
                    End If
                End If
                F_IntroVectorString(vDatos, vTUR)
                lCorreo = False
                vBanco = "<email/>"
                If Not IsDBNull(RtaMaestro.Item("vucddatos_Email")) Then
                    If RtaMaestro.Item("vucddatos_Email") Then
                        If Not IsDBNull(RtaMaestro.Item("vuEmail")) Then
                            vBanco = "<email>" & Trim(RtaMaestro.Item("vuEmail")) & "</email>"
                            lCorreo = True
                        End If
                    End If
                End If
                F_IntroVectorString(vDatos, vBanco)
                lWeb = False
                vTVisita = "<url/>"
                If Not IsDBNull(RtaMaestro.Item("vucddatos_URL")) Then
                    If RtaMaestro.Item("vucddatos_URL") Then
                        If Not IsDBNull(RtaMaestro.Item("vuWEB")) Then
                            ' Of the contact values, only the URL is escaped, because it may
                            ' contain & or quote characters.
                            vTVisita = "<url>" & System.Security.SecurityElement.Escape(Trim(RtaMaestro.Item("vuWEB"))) & "</url>"
                            lWeb = True
                        End If
                    End If
                End If
                F_IntroVectorString(vDatos, vTVisita)

                ' The consent flags reflect whether each channel was actually written, not just
                ' the raw consent column. Boolean.ToString gives "True" or "False", and LCase
                ' turns that into the XML boolean forms true and false.
                F_IntroVectorString(vDatos, "<cesion_telf1>" & LCase(dVoces.ToString) & "</cesion_telf1>")
                F_IntroVectorString(vDatos, "<cesion_telf2>" & LCase(lEntrar.ToString) & "</cesion_telf2>")
                F_IntroVectorString(vDatos, "<cesion_fax>" & LCase(lPogeo.ToString) & "</cesion_fax>")
                F_IntroVectorString(vDatos, "<cesion_email>" & LCase(lCorreo.ToString) & "</cesion_email>")
                F_IntroVectorString(vDatos, "<cesion_url>" & LCase(lWeb.ToString) & "</cesion_url>")
                ' A fecha_baja element appears only when SITUACION equals BAJA in any letter case.
                ' The date is then formatted by Funcion_XsdDateTime from fechabaja.
                If Not IsDBNull(RtaMaestro.Item("SITUACION")) Then
                    If UCase(RtaMaestro.Item("SITUACION")) = "BAJA" Then F_IntroVectorString(vDatos, "<fecha_baja>" & Funcion_XsdDateTime(RtaMaestro.Item("fechabaja")) & "</fecha_baja>")

                End If
                F_IntroVectorString(vDatos, "<cuenta_banco/>")

                Dim vNom As String = ""
                Dim vAp1 As String = ""
                ' The representative list is opened only when at least one of the two
                ' administrators has both a name and a DNI. Otherwise the self-closing list
                ' element is written.
                If (Not IsDBNull(RtaMaestro.Item("vuAdministrador1")) And Not IsDBNull(RtaMaestro.Item("vuAdministrador1dni"))) Or (Not IsDBNull(RtaMaestro.Item("vuAdministrador2")) And Not IsDBNull(RtaMaestro.Item("vuAdministrador2dni"))) Then
                    F_IntroVectorString(vDatos, "<lista_representantes>")
                    If Not IsDBNull(RtaMaestro.Item("vuAdministrador1")) And Not IsDBNull(RtaMaestro.Item("vuAdministrador1dni")) Then
                        F_IntroVectorString(vDatos, "<Representante>")
                        ' This DNI check always passes here, because the enclosing condition
                        ' already required a non-null DNI.
                        If Not IsDBNull(RtaMaestro.Item("vuAdministrador1dni")) Then
                            F_IntroVectorString(vDatos, "<nif>" & Trim(RtaMaestro.Item("vuAdministrador1dni")) & "</nif>")
                        End If
                        If Not IsDBNull(RtaMaestro.Item("vuAdministrador1")) Then
                            ' The administrator's full name is split by SacarNombre and
                            ' SacarApellidos. An empty part is left out of the Representante and
                            ' reported in vErrores together with the company name.
                            vNom = SacarNombre(RtaMaestro.Item("vuAdministrador1"))
                            vAp1 = SacarApellidos(RtaMaestro.Item("vuAdministrador1"))
                            If vAp1 <> "" Then
                                F_IntroVectorString(vDatos, "<apellidos>" & System.Security.SecurityElement.Escape(Trim(vAp1)) & "</apellidos>")
                            Else
                                ReDim Preserve vErrores(UBound(vErrores) + 1)

                                vErrores(UBound(vErrores)) = "El Administrador " & RtaMaestro.Item("vuAdministrador1") & " de la sociedad " & RtaMaestro.Item("NOMBRE") & " no tiene un formato de Apellido correcto"
                            End If
                            If vNom <> "" Then
                                F_IntroVectorString(vDatos, "<nombre>" & System.Security.SecurityElement.Escape(Trim(vNom)) & "</nombre>")
                            Else
                                ReDim Preserve vErrores(UBound(vErrores) + 1)
                                vErrores(UBound(vErrores)) = "El Administrador " & RtaMaestro.Item("vuAdministrador1") & " de la sociedad " & RtaMaestro.Item("NOMBRE") & " no tiene un formato de Nombre correcto"
                            End If
                        End If
                        F_IntroVectorString(vDatos, "</Representante>")
                    End If
                    ' The second administrator is handled exactly like the first, and the two are
                    ' independent of each other. Either one, both or neither may appear.
                    If Not IsDBNull(RtaMaestro.Item("vuAdministrador2")) And Not IsDBNull(RtaMaestro.Item("vuAdministrador2dni")) Then
                        F_IntroVectorString(vDatos, "<Representante>")
                        If Not IsDBNull(RtaMaestro.Item("vuAdministrador2dni")) Then
                            F_IntroVectorString(vDatos, "<nif>" & Trim(RtaMaestro.Item("vuAdministrador2dni")) & "</nif>")
                        End If
                        If Not IsDBNull(RtaMaestro.Item("vuAdministrador2")) Then
                            vNom = SacarNombre(RtaMaestro.Item("vuAdministrador2"))
                            vAp1 = SacarApellidos(RtaMaestro.Item("vuAdministrador2"))
                            If vAp1 <> "" Then
                                F_IntroVectorString(vDatos, "<apellidos>" & System.Security.SecurityElement.Escape(Trim(vAp1)) & "</apellidos>")
                            Else
                                ReDim Preserve vErrores(UBound(vErrores) + 1)
                                vErrores(UBound(vErrores)) = "El Administrador " & RtaMaestro.Item("vuAdministrador2") & " de la sociedad " & RtaMaestro.Item("NOMBRE") & " no tiene un formato de Apellido correcto"
                            End If
                            If vNom <> "" Then
                                F_IntroVectorString(vDatos, "<nombre>" & System.Security.SecurityElement.Escape(Trim(vNom)) & "</nombre>")
                            Else
                                ReDim Preserve vErrores(UBound(vErrores) + 1)
                                vErrores(UBound(vErrores)) = "El Administrador " & RtaMaestro.Item("vuAdministrador2") & " de la sociedad " & RtaMaestro.Item("NOMBRE") & " no tiene un formato de Nombre correcto"
                            End If
                        End If
                        F_IntroVectorString(vDatos, "</Representante>")
                    End If


                    F_IntroVectorString(vDatos, "</lista_representantes>")
                Else
                    F_IntroVectorString(vDatos, "<lista_representantes/>")
                End If

                ' The member list is always opened, even when the join below returns no rows. In
                ' that case an empty lista_socios pair is written.
                F_IntroVectorString(vDatos, "<lista_socios>")
                cmd1 = New SqlCommand
                TablaDatos = New DataTable
                ' Members are the colegiados rows linked to this company through
                ' SociedadColegiados. The join is filtered by codSociedad equal to CODIGO.
                sSql = "SELECT * From SociedadColegiados,Colegiados WHERE CodColegiado=ccolegiado and codSociedad=" & CODIGO
                cmd1 = New SqlCommand(sSql, cn)
                TablaDatos.Load(cmd1.ExecuteReader)

                Dim RtaSoc As DataRow
                vNom = ""
                vAp1 = ""
                ' Each member gets a Socio element. The nif is omitted when DNI is null, and the
                ' name parts are split and validated the same way as for the administrators.
                For Each RtaSoc In TablaDatos.Rows
                    F_IntroVectorString(vDatos, "<Socio>")
                    If Not IsDBNull(RtaSoc.Item("DNI")) Then
                        F_IntroVectorString(vDatos, "<nif>" & Trim(RtaSoc.Item("DNI")) & "</nif>")
                    End If

                    vNom = SacarNombre(RtaSoc.Item("NOMBRE"))
                    vAp1 = SacarApellidos(RtaSoc.Item("NOMBRE"))
                    If vAp1 <> "" Then
                        F_IntroVectorString(vDatos, "<apellidos>" & System.Security.SecurityElement.Escape(Trim(vAp1)) & "</apellidos>")
                    Else
                        ReDim Preserve vErrores(UBound(vErrores) + 1)

                        vErrores(UBound(vErrores)) = "El Colegiado " & RtaSoc.Item("NOMBRE") & " no tiene un formato de Apellido correcto"
                    End If
                    If vNom <> "" Then
                        F_IntroVectorString(vDatos, "<nombre>" & System.Security.SecurityElement.Escape(Trim(vNom)) & "</nombre>")
                    Else
                        ReDim Preserve vErrores(UBound(vErrores) + 1)
                        vErrores(UBound(vErrores)) = "El Colegiado " & RtaSoc.Item("NOMBRE") & " no tiene un formato de Nombre correcto"
                    End If
                    F_IntroVectorString(vDatos, "</Socio>")
                Next
                TablaDatos = Nothing
                cmd1 = Nothing
                F_IntroVectorString(vDatos, "</lista_socios>")
                F_IntroVectorString(vDatos, "<lista_habilitaciones/>")
                ' The insurance block records the company's insurer class, stored in vCia.
                F_IntroVectorString(vDatos, "<datos_seguro>")
                Dim vCia As String = ""
                vVigencia = ""
                ' vCia is set to M when conmusat is true and MusaatPlus is MUSAAT, Básica or Plus.
                ' It is set to O for any other non-null MusaatPlus. It stays empty when conmusat
                ' is null or false or when MusaatPlus is null.
                If Not IsDBNull(RtaMaestro.Item("conmusat")) Then
                    If RtaMaestro.Item("conmusat") Then
                        If Not IsDBNull(RtaMaestro.Item("MusaatPlus")) Then
                            If RtaMaestro.Item("MusaatPlus") = "MUSAAT" Then vCia = "M"
                            If RtaMaestro.Item("MusaatPlus") = "Básica" Then vCia = "M"
                            If RtaMaestro.Item("MusaatPlus") = "Plus" Then vCia = "M"
                            If vCia = "" Then
                                vCia = "O"
                            End If
                        End If
                    End If
                End If
                ' When no class was found, the company is marked N and a warning is added to
                ' vAviso instead of an error.
                If vCia = "" Then
                    ReDim Preserve vAviso(UBound(vAviso) + 1)
                    vAviso(UBound(vAviso)) = "Sociedad Colegial " & RtaMaestro.Item("cColegiadoOficial") & " No Tiene Compañia"
                    vCia = "N"
                End If
                F_IntroVectorString(vDatos, "<companiaSRC>" & vCia & "</companiaSRC>")
                ' The observations are written only for M or O. Those two classes guarantee that
                ' MusaatPlus is non-null, so Escape receives a value.
                If vCia = "M" Or vCia = "O" Then
                    F_IntroVectorString(vDatos, "<observaciones>" & System.Security.SecurityElement.Escape(RtaMaestro.Item("MusaatPlus")) & "</observaciones>")
                End If

                F_IntroVectorString(vDatos, "</datos_seguro>")
                F_IntroVectorString(vDatos, "</Sociedad>")

                ' The result becomes True on the first row that completes. If the master query
                ' returns no rows, the loop never runs and the result keeps its default False.
                Vu_MaquetarSociedades = True
            Next
            TablaMaestro = Nothing
            cmdMaestro = Nothing

            ' The collected lines are written to discoXML through F_VolcadoValores with
            ' OpenMode.Append.
            F_VolcadoValores(discoXML, vDatos, OpenMode.Append, 0)

        Catch ex As Exception
            ' Any exception from the queries, the array handling or the write is stored through
            ' AlmacenarERROR under a fixed incident code, and the function reports False. Messages
            ' already added to vErrores and vAviso stay in the caller's arrays.
            AlmacenarERROR("Incidencia-272-6", ex.Message, "Procesar disco Ventanilla Unica", False)
            Return False
        End Try

    End Function

End Module

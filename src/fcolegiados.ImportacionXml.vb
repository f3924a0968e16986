' Fills the member form's controls from an XML exchange document, with one routine for an
' individual and one for a company, plus a title-code lookup and a menu handler that passes a
' member query to a printing routine. Each routine reads values with GetElementsByTagName and
' takes the first match. The individual import copies sections such as persona, direccion_fiscal
' and datos_colegiales under a new root and reloads them, so later lookups see only that section.
' Both imports compute the same default expiry from the global server date and college prefix.
' Both apply caller-supplied account codes last, and on any exception they log an incident and
' return False.
Imports System.Math
Imports System.Data.SqlClient
Imports ClosedXML.Excel
Imports Newtonsoft.Json.Linq
Partial Public Class fcolegiados
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the form for an individual and returns True only when every step runs without
    ''' throwing. Most sections are optional: a missing tag leaves its control as it was, so values
    ''' already on the form survive unless the file supplies a replacement.
    ''' </summary>
    Function ImpColegiado(archivo As Xml.XmlDocument, Optional ByVal cuentacontabledeudor As String = "", Optional ByVal cuentacontableacreedo As String = "") As Boolean
        Dim compa As String
        Try
            ' This is set before any parsing, so it changes even when the import later fails.
            cboAcreditado.Text = "Acreditado"
            Dim datosper As New Xml.XmlDocument()
            ' The first persona element's children are copied under a new root and reloaded, so
            ' lookups by tag name such as email or cuenta_banco see only the personal block. With
            ' no persona element Item(0) is Nothing, the access throws, and the method returns
            ' False before any field other than cboAcreditado is set.
            datosper.LoadXml("<fichero_intercambio xmlns:xsi=""https://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""https://www.w3.org/2001/XMLSchema"">" + archivo.GetElementsByTagName("persona").Item(0).InnerXml + "</fichero_intercambio>")
            'Datos personales
            If datosper.GetElementsByTagName("nif").Count > 0 Then MDngalvaTordo.Text = datosper.GetElementsByTagName("nif").Item(0).InnerText
            ' Only apellidos is checked for presence; if nombre is absent the Item(0) access
            ' throws and the import ends with False. Both parts are upper-cased and joined by a
            ' comma and a space.
            If datosper.GetElementsByTagName("apellidos").Count > 0 Then tcolegiado2.Text = UCase(datosper.GetElementsByTagName("apellidos").Item(0).InnerText) + ", " + UCase(datosper.GetElementsByTagName("nombre").Item(0).InnerText)
            If datosper.GetElementsByTagName("f_nacimiento").Count > 0 Then
                ' IsDate guards the implicit string-to-Date conversion on the next line, which
                ' parses with the current culture; an unparseable value leaves tcolegiado17
                ' untouched instead of throwing.
                If IsDate(datosper.GetElementsByTagName("f_nacimiento").Item(0).InnerText) Then
                    Dim fecha As Date = datosper.GetElementsByTagName("f_nacimiento").Item(0).InnerText
                    tcolegiado17.Text = Format(fecha, "dd/MM/yyyy")
                End If
            End If
            If datosper.GetElementsByTagName("cod_sexo").Count > 0 Then
                Dim sexo As String = datosper.GetElementsByTagName("cod_sexo").Item(0).InnerText
                ' The comparison ignores case, and only 'M' selects Osexo0; every other value,
                ' including an empty tag, selects Osexo1.
                If UCase(sexo) = "M" Then
                    Osexo0.Checked = True
                Else
                    Osexo1.Checked = True
                End If
            End If

            'Direccion fiscal
            If datosper.GetElementsByTagName("direccion_fiscal").Count > 0 Then
                Dim direccionfiscal = New Xml.XmlDocument
                ' The address is searched inside the personal block only, so a direccion_fiscal
                ' elsewhere in the file is not picked up.
                direccionfiscal.LoadXml("<fichero_intercambio xmlns:xsi=""https://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""https://www.w3.org/2001/XMLSchema"">" + datosper.GetElementsByTagName("direccion_fiscal").Item(0).InnerXml + "</fichero_intercambio>")
                If direccionfiscal.GetElementsByTagName("nom_via").Count > 0 Then tcolegiado3.Text = direccionfiscal.GetElementsByTagName("nom_via").Item(0).InnerText
                If direccionfiscal.GetElementsByTagName("desc_provincia").Count > 0 Then CboProvincia_Principal.Text = direccionfiscal.GetElementsByTagName("desc_provincia").Item(0).InnerText
                If direccionfiscal.GetElementsByTagName("poblacion").Count > 0 Then Cbpoblacion1.Text = direccionfiscal.GetElementsByTagName("poblacion").Item(0).InnerText
                If direccionfiscal.GetElementsByTagName("cod_postal").Count > 0 Then cbocp1.Text = direccionfiscal.GetElementsByTagName("cod_postal").Item(0).InnerText
            End If
            'Datos de contacto
            If datosper.GetElementsByTagName("telefono_particular").Count > 0 Then tcolegiado7.Text = datosper.GetElementsByTagName("telefono_particular").Item(0).InnerText
            If datosper.GetElementsByTagName("telefono_profesional").Count > 0 Then tcolegiado8.Text = datosper.GetElementsByTagName("telefono_profesional").Item(0).InnerText
            If datosper.GetElementsByTagName("telefono_movil_1").Count > 0 Then tcolegiado10.Text = datosper.GetElementsByTagName("telefono_movil_1").Item(0).InnerText
            If datosper.GetElementsByTagName("fax").Count > 0 Then tcolegiado11.Text = datosper.GetElementsByTagName("fax").Item(0).InnerText
            If datosper.GetElementsByTagName("email").Count > 0 Then tcolegiado12.Text = datosper.GetElementsByTagName("email").Item(0).InnerText
            If datosper.GetElementsByTagName("url").Count > 0 Then tweb.Text = datosper.GetElementsByTagName("url").Item(0).InnerText
            ' The bank account goes into tcolegiado18 here and again into tcolegiado19 two lines
            ' down, so both controls end up with the same text.
            If datosper.GetElementsByTagName("cuenta_banco").Count > 0 Then tcolegiado18.Text = datosper.GetElementsByTagName("cuenta_banco").Item(0).InnerText
            'datos bancarios
            If datosper.GetElementsByTagName("cuenta_banco").Count > 0 Then tcolegiado19.Text = datosper.GetElementsByTagName("cuenta_banco").Item(0).InnerText

            'Datos colegiales
            If archivo.GetElementsByTagName("datos_colegiales").Count > 0 Then
                Dim datoscolegiales = New Xml.XmlDocument
                ' This section is taken from the whole document rather than from the personal
                ' block. Both start-date fields then take the server date as dd/MM/yyyy.
                datoscolegiales.LoadXml("<fichero_intercambio xmlns:xsi=""https://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""https://www.w3.org/2001/XMLSchema"">" + archivo.GetElementsByTagName("datos_colegiales").Item(0).InnerXml + "</fichero_intercambio>")
                tcolegiado53.Text = Format(G_FechaServidor_S, "dd/MM/yyyy")
                txtFechaCaducidad.Text = Format(G_FechaServidor_S, "dd/MM/yyyy")

                Dim d As String, m As String
                ' DateAdd clamps to the end of shorter months, so a server date of 31/01/2026
                ' yields 28/02/2026 as the default expiry.
                Dim venc As Date = DateAdd(DateInterval.Month, 1, G_FechaServidor_S)
                Dim anyo As String = DateAndTime.Year(venc)
                d = DateAndTime.Day(venc)
                If d.Length = "1" Then d = "0" + d
                ' The default expiry is one month after the server date, with day and month
                ' padded to two digits: 05/03/2026 gives "05/04/2026", 15/12/2026 "15/01/2027".
                m = DateAndTime.Month(venc)
                If m.Length = "1" Then m = "0" + m
                ' When the college prefix is 'CO' the computed date is discarded and expiry
                ' becomes 31/12 of the server year: a server date of 10/06/2026 gives
                ' '31/12/2026'. Any other prefix keeps the one-month date.
                compa = G_ProvinciaColegio_Prefijo
                If compa = "CO" Then
                    d = "31"
                    m = "12"
                    anyo = DateAndTime.Year(G_FechaServidor_S)
                End If
                tcolegiado46.Text = "" & d & "/" & m & "/" & anyo
                ' Only 'TRUE' in any case marks OSituacion0; 'false', an empty tag or any other
                ' text marks OSituacion1, and an absent tag leaves both as they were.
                If datoscolegiales.GetElementsByTagName("alta").Count > 0 Then
                    Dim situacion = datoscolegiales.GetElementsByTagName("alta").Item(0).InnerText
                    If UCase(situacion) = "TRUE" Then OSituacion0.Checked = True Else OSituacion1.Checked = True
                End If

                If datoscolegiales.GetElementsByTagName("f_primera_colegiacion").Count > 0 Then 'dfechaprimeracolegiación
                    ' A parseable date is rebuilt as zero-padded dd/MM/yyyy, so a value read as 3
                    ' May 1990 becomes '03/05/1990'. A present but unparseable value blanks the
                    ' field, while a missing tag leaves it unchanged.
                    If IsDate(datoscolegiales.GetElementsByTagName("f_primera_colegiacion").Item(0).InnerText) Then
                        Dim dia As String, mes As String
                        dia = DateAndTime.Day(CDate(datoscolegiales.GetElementsByTagName("f_primera_colegiacion").Item(0).InnerText))
                        If dia.Length = "1" Then dia = "0" + dia
                        mes = DateAndTime.Month(CDate(datoscolegiales.GetElementsByTagName("f_primera_colegiacion").Item(0).InnerText))
                        If mes.Length = "1" Then mes = "0" + mes
                        Dim linea5 As String
                        linea5 = dia & "/" & mes & "/" & DateAndTime.Year(CDate(datoscolegiales.GetElementsByTagName("f_primera_colegiacion").Item(0).InnerText))
                        cFechaPrimeraColegiacion.Text = dia & "/" & mes & "/" & DateAndTime.Year(CDate(datoscolegiales.GetElementsByTagName("f_primera_colegiacion").Item(0).InnerText))
                    Else
                        cFechaPrimeraColegiacion.Text = ""
                    End If
                End If
                If datoscolegiales.GetElementsByTagName("cod_colegio_residencia").Count > 0 Then tcolegiado45.Text = datoscolegiales.GetElementsByTagName("cod_colegio_residencia").Item(0).InnerText
                If datoscolegiales.GetElementsByTagName("ejerciente").Count > 0 Then
                    Dim situacion = datoscolegiales.GetElementsByTagName("ejerciente").Item(0).InnerText
                    ' Any value other than 'TRUE', ignoring case, yields 'No ejerciente'.
                    If UCase(situacion) = "TRUE" Then cmbEjerciente.Text = "Ejerciente" Else cmbEjerciente.Text = "No ejerciente"
                End If
            End If

            If archivo.GetElementsByTagName("lista_titulaciones_habilitantes").Count > 0 Then
                Dim habilitaciones = New Xml.XmlDocument
                Dim habilitacion = New Xml.XmlDocument
                Dim cadenahabi As String = ""
                ' 'NULL' is a string sentinel meaning no school name is available. It is reset for
                ' each entry, so a school from one titulación never carries into the next.
                Dim escuela As String = "NULL"
                habilitaciones.LoadXml("<fichero_intercambio xmlns:xsi=""https://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""https://www.w3.org/2001/XMLSchema"">" + archivo.GetElementsByTagName("lista_titulaciones_habilitantes").Item(0).InnerXml + "</fichero_intercambio>")
                ' Each TitulacionHabilitante is reloaded into the same habilitacion document.
                ' LoadXml replaces its previous content, so the lookups below see only the current
                ' entry.
                For Each habi As Xml.XmlNode In habilitaciones.GetElementsByTagName("TitulacionHabilitante")
                    habilitacion.LoadXml("<fichero_intercambio xmlns:xsi=""https://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""https://www.w3.org/2001/XMLSchema"">" + habi.InnerXml + "</fichero_intercambio>")
                    escuela = "NULL"
                    'Titulacion habilitante
                    If habilitacion.GetElementsByTagName("cod_escuela").Count > 0 AndAlso IsNumeric(habilitacion.GetElementsByTagName("cod_escuela").Item(0).InnerText) Then escuela = LanzarSQL_String("Select nombrecodigo from Escuela_Universitaria WHERE codigo = " & habilitacion.GetElementsByTagName("cod_escuela").Item(0).InnerText, "cn")
                    ' With a school and both tags the line reads 'title, school, year', otherwise
                    ' 'title, year'. The fallback reads cod_titulacion and anyo_terminacion
                    ' without checking them, so an entry lacking either throws and the import
                    ' returns False. Code 'AA' with no school and year 1998 gives 'Arquitecto/a
                    ' Técnico/a, 1998' plus CRLF; an unknown code gives Nothing, which & treats as
                    ' empty.
                    If escuela <> "NULL" And habilitacion.GetElementsByTagName("cod_titulacion").Count > 0 And habilitacion.GetElementsByTagName("anyo_terminacion").Count > 0 Then
                        cadenahabi = cadenahabi & titulacion(habilitacion.GetElementsByTagName("cod_titulacion").Item(0).InnerText) & ", " & escuela & ", " & habilitacion.GetElementsByTagName("anyo_terminacion").Item(0).InnerText & vbCrLf
                    Else
                        cadenahabi = cadenahabi & titulacion(habilitacion.GetElementsByTagName("cod_titulacion").Item(0).InnerText) & ", " & habilitacion.GetElementsByTagName("anyo_terminacion").Item(0).InnerText & vbCrLf
                    End If
                Next

                ' The accumulated text replaces tcolegiado63 entirely and ends with a trailing
                ' CRLF. A list section with no entries sets the control to an empty string.
                tcolegiado63.Text = cadenahabi
            End If

            If archivo.GetElementsByTagName("lista_incompatibilidades").Count > 0 Then
                ' Any non-empty text inside the list checks the box. An empty list never unchecks
                ' it, so an earlier checked state stays; the same holds for the inhabilitaciones
                ' box below.
                If archivo.GetElementsByTagName("lista_incompatibilidades").Item(0).InnerText <> "" Then Incom_Activo.Checked = True
            End If

            If archivo.GetElementsByTagName("lista_inhabilitaciones").Count > 0 Then
                If archivo.GetElementsByTagName("lista_inhabilitaciones").Item(0).InnerText <> "" Then Inhab_Activo.Checked = True
            End If

            'Datos cesion protección
            If archivo.GetElementsByTagName("cesion_datos").Count > 0 Then
                Dim cesiondatos = New Xml.XmlDocument
                cesiondatos.LoadXml("<fichero_intercambio xmlns:xsi=""https://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""https://www.w3.org/2001/XMLSchema"">" + archivo.GetElementsByTagName("cesion_datos").Item(0).InnerXml + "</fichero_intercambio>")
                ' Each consent flag only ever sets its checkbox to True, on 'TRUE' in any case;
                ' 'false' or a missing flag leaves the box as it was. Mobile consent maps to
                ' ProteccionDatos3, which ImpSociedad never sets.
                If cesiondatos.GetElementsByTagName("cesion_telefono_profesional").Count > 0 Then If UCase(cesiondatos.GetElementsByTagName("cesion_telefono_profesional").Item(0).InnerText) = "TRUE" Then ProteccionDatos2.Checked = True
                If cesiondatos.GetElementsByTagName("cesion_telefono_particular").Count > 0 Then If UCase(cesiondatos.GetElementsByTagName("cesion_telefono_particular").Item(0).InnerText) = "TRUE" Then ProteccionDatos1.Checked = True
                If cesiondatos.GetElementsByTagName("cesion_movil_1").Count > 0 Then If UCase(cesiondatos.GetElementsByTagName("cesion_movil_1").Item(0).InnerText) = "TRUE" Then ProteccionDatos3.Checked = True
                If cesiondatos.GetElementsByTagName("cesion_email").Count > 0 Then If UCase(cesiondatos.GetElementsByTagName("cesion_email").Item(0).InnerText) = "TRUE" Then ProteccionDatos4.Checked = True
            End If

            'Datos seguro RC
            If archivo.GetElementsByTagName("datos_seguro_rc").Count > 0 Then
                Dim datosseguro = New Xml.XmlDocument
                Dim compa1 As String
                datosseguro.LoadXml("<fichero_intercambio xmlns:xsi=""https://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""https://www.w3.org/2001/XMLSchema"">" + archivo.GetElementsByTagName("datos_seguro_rc").Item(0).InnerXml + "</fichero_intercambio>")
                ' Hyphens are stripped from the policy number, so '12-345-6' is stored as
                ' '123456'.
                If datosseguro.GetElementsByTagName("src_numero_poliza").Count > 0 Then tcolegiado34.Text = Replace(datosseguro.GetElementsByTagName("src_numero_poliza").Item(0).InnerText, "-", "")  'comañia src
                If datosseguro.GetElementsByTagName("src_numero_mutualista").Count > 0 Then tcolegiado32.Text = datosseguro.GetElementsByTagName("src_numero_mutualista").Item(0).InnerText  'nmutualistasrc
                If datosseguro.GetElementsByTagName("src_cobertura").Count > 0 Then cboPrimaComplementaria.Text = datosseguro.GetElementsByTagName("src_cobertura").Item(0).InnerText
                If datosseguro.GetElementsByTagName("src_coeficiente_siniestralidad").Count > 0 Then tcolegiado29.Text = datosseguro.GetElementsByTagName("src_coeficiente_siniestralidad").Item(0).InnerText  'decisrc
                ' If cod_compania_src is absent, compa1 stays Nothing, which matches none of the
                ' branches below, so the insurer controls keep their values.
                If datosseguro.GetElementsByTagName("cod_compania_src").Count > 0 Then compa1 = datosseguro.GetElementsByTagName("cod_compania_src").Item(0).InnerText
                ' 'M' and 'O' both check CMusaat and differ only in the combo text. 'N' sets 'NO
                ' TIENE' without touching CMusaat, and any other code changes nothing.
                If UCase(compa1) = "M" Then
                    CMusaat.Checked = True
                    cmbMUSAATPLUS.Text = "MUSAAT"
                ElseIf UCase(compa1) = "O" Then
                    CMusaat.Checked = True
                    cmbMUSAATPLUS.Text = "OTROS"
                ElseIf UCase(compa1) = "N" Then
                    cmbMUSAATPLUS.Text = "NO TIENE"
                End If
            End If
            ' Account codes passed by the caller are applied last and only when non-empty, so an
            ' omitted argument leaves whatever tcolegiado31 and txtacreedor already hold.
            If cuentacontabledeudor <> "" Then tcolegiado31.Text = cuentacontabledeudor
            If cuentacontableacreedo <> "" Then txtacreedor.Text = cuentacontableacreedo
            Return True
        Catch ex As Exception
            ' Any exception, including a missing required child tag, is logged under this incident
            ' code with its message and yields False. Controls filled before the failure keep
            ' their new values.
            AlmacenarERROR("Incidencia-280", ex.Message, "Importar vu Colegiados", False)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Fills the form for a company. Unlike ImpColegiado, tags are searched across the whole
    ''' document without isolating a block, so the first matching tag anywhere wins. CSocio is
    ''' checked and OSituacion0 is forced regardless of the file.
    ''' </summary>
    Function ImpSociedad(archivo As Xml.XmlDocument, Optional ByVal cuentacontabledeudor As String = "", Optional ByVal cuentacontableacreedo As String = "") As Boolean
        Try
            cboAcreditado.Text = "Acreditado"
            CSocio.Checked = True
            If archivo.GetElementsByTagName("cif").Count > 0 Then MDngalvaTordo.Text = archivo.GetElementsByTagName("cif").Item(0).InnerText
            If archivo.GetElementsByTagName("razon_social").Count > 0 Then tcolegiado2.Text = UCase(archivo.GetElementsByTagName("razon_social").Item(0).InnerText)
            ' The registry number is wrapped in a sentence, so '57' gives 'Nº 57 en su colegio
            ' procedencia'. The insurer notes further down may append to this text.
            If archivo.GetElementsByTagName("num_reg_colegio").Count > 0 Then tcolegiado63.Text = "Nº " + archivo.GetElementsByTagName("num_reg_colegio").Item(0).InnerText + " en su colegio procedencia"
            If archivo.GetElementsByTagName("direccion_fiscal").Count > 0 Then
                Dim direccionfiscal = New Xml.XmlDocument
                direccionfiscal.LoadXml("<fichero_intercambio xmlns:xsi=""https://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""https://www.w3.org/2001/XMLSchema"">" + archivo.GetElementsByTagName("direccion_fiscal").Item(0).InnerXml + "</fichero_intercambio>")
                If direccionfiscal.GetElementsByTagName("nom_via").Count > 0 Then tcolegiado3.Text = direccionfiscal.GetElementsByTagName("nom_via").Item(0).InnerText
                If direccionfiscal.GetElementsByTagName("desc_provincia").Count > 0 Then CboProvincia_Principal.Text = direccionfiscal.GetElementsByTagName("desc_provincia").Item(0).InnerText
                If direccionfiscal.GetElementsByTagName("poblacion").Count > 0 Then Cbpoblacion1.Text = direccionfiscal.GetElementsByTagName("poblacion").Item(0).InnerText
                If direccionfiscal.GetElementsByTagName("cod_postal").Count > 0 Then cbocp1.Text = direccionfiscal.GetElementsByTagName("cod_postal").Item(0).InnerText
            End If
            'Datos de contacto
            If archivo.GetElementsByTagName("telefono_particular").Count > 0 Then tcolegiado7.Text = archivo.GetElementsByTagName("telefono_particular").Item(0).InnerText
            If archivo.GetElementsByTagName("telefono_profesional").Count > 0 Then tcolegiado8.Text = archivo.GetElementsByTagName("telefono_profesional").Item(0).InnerText
            If archivo.GetElementsByTagName("telefono_movil_1").Count > 0 Then tcolegiado10.Text = archivo.GetElementsByTagName("telefono_movil_1").Item(0).InnerText
            If archivo.GetElementsByTagName("fax").Count > 0 Then tcolegiado11.Text = archivo.GetElementsByTagName("fax").Item(0).InnerText
            If archivo.GetElementsByTagName("email").Count > 0 Then tcolegiado12.Text = archivo.GetElementsByTagName("email").Item(0).InnerText
            If archivo.GetElementsByTagName("url").Count > 0 Then tweb.Text = archivo.GetElementsByTagName("url").Item(0).InnerText
            If archivo.GetElementsByTagName("cuenta_banco").Count > 0 Then tcolegiado18.Text = archivo.GetElementsByTagName("cuenta_banco").Item(0).InnerText
            'datos bancarios
            If archivo.GetElementsByTagName("cuenta_banco").Count > 0 Then tcolegiado19.Text = archivo.GetElementsByTagName("cuenta_banco").Item(0).InnerText

            'Datos cesion protección
            If archivo.GetElementsByTagName("cesion_telf1").Count > 0 Then If UCase(archivo.GetElementsByTagName("cesion_telf1").Item(0).InnerText) = "TRUE" Then ProteccionDatos2.Checked = True
            ' The consent tags here are cesion_telf1, cesion_telf2 and cesion_email. cesion_telf2
            ' sets ProteccionDatos1, and no mobile flag is read, so ProteccionDatos3 is left as it
            ' was.
            If archivo.GetElementsByTagName("cesion_telf2").Count > 0 Then If UCase(archivo.GetElementsByTagName("cesion_telf2").Item(0).InnerText) = "TRUE" Then ProteccionDatos1.Checked = True
            If archivo.GetElementsByTagName("cesion_email").Count > 0 Then If UCase(archivo.GetElementsByTagName("cesion_email").Item(0).InnerText) = "TRUE" Then ProteccionDatos4.Checked = True

            'datos colegiales
            tcolegiado53.Text = Format(G_FechaServidor_S, "dd/MM/yyyy")
            txtFechaCaducidad.Text = Format(G_FechaServidor_S, "dd/MM/yyyy")
            ' Companies are always marked with OSituacion0; no alta tag is consulted.
            OSituacion0.Checked = True

            Dim day As String, mes As String
            ' This is the same default expiry rule as ImpColegiado: one month after the server
            ' date with zero-padded day and month, or 31/12 of the server year when the prefix is
            ' 'CO'.
            Dim venc As Date = DateAdd(DateInterval.Month, 1, G_FechaServidor_S)
            Dim anyo As String = DateAndTime.Year(venc)
            day = DateAndTime.Day(venc)
            If day.Length = "1" Then day = "0" + day
            mes = DateAndTime.Month(venc)
            If mes.Length = "1" Then mes = "0" + mes
            Dim compa As String = G_ProvinciaColegio_Prefijo
            If compa = "CO" Then
                day = "31"
                mes = "12"
                anyo = DateAndTime.Year(G_FechaServidor_S)
            End If
            tcolegiado46.Text = "" & day & "/" & mes & "/" & anyo

            'Datos seguro RC
            If archivo.GetElementsByTagName("datos_seguro").Count > 0 Then
                Dim datosseguro = New Xml.XmlDocument
                Dim compa1 As String
                datosseguro.LoadXml("<fichero_intercambio xmlns:xsi=""https://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""https://www.w3.org/2001/XMLSchema"">" + archivo.GetElementsByTagName("datos_seguro").Item(0).InnerXml + "</fichero_intercambio>")
                ' The notes are appended after a CRLF to whatever tcolegiado63 already holds. With
                ' registry number '57', the registry sentence is the first line and the notes are
                ' the second.
                If datosseguro.GetElementsByTagName("observaciones").Count > 0 Then tcolegiado63.Text = tcolegiado63.Text & vbCrLf & datosseguro.GetElementsByTagName("observaciones").Item(0).InnerText
                ' The insurer code comes from companiaSRC here and follows the same M/O/N mapping.
                ' A missing tag leaves compa1 as Nothing and matches no branch.
                If datosseguro.GetElementsByTagName("companiaSRC").Count > 0 Then compa1 = datosseguro.GetElementsByTagName("companiaSRC").Item(0).InnerText
                If UCase(compa1) = "M" Then
                    CMusaat.Checked = True
                    cmbMUSAATPLUS.Text = "MUSAAT"
                ElseIf UCase(compa1) = "O" Then
                    CMusaat.Checked = True
                    cmbMUSAATPLUS.Text = "OTROS"
                ElseIf UCase(compa1) = "N" Then
                    cmbMUSAATPLUS.Text = "NO TIENE"
                End If
            End If

            ' The mere presence of a HabilitacionSociedad element checks Inhab_Activo, whatever
            ' its content.
            If archivo.GetElementsByTagName("HabilitacionSociedad").Count > 0 Then
                Inhab_Activo.Checked = True
            End If
            If cuentacontabledeudor <> "" Then tcolegiado31.Text = cuentacontabledeudor
            If cuentacontableacreedo <> "" Then txtacreedor.Text = cuentacontableacreedo
            Return True
        Catch ex As Exception
            ' Failures are logged under a different incident code from the individual import. The
            ' method returns False with earlier fields left filled.
            AlmacenarERROR("Incidencia-279", ex.Message, "Importar vu Sociedad", False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Maps a title code to its display name, ignoring case. Unknown or empty codes return Nothing,
    ''' which the concatenations in ImpColegiado render as an empty title. With no declared return
    ''' type the result is an Object.
    ''' </summary>
    Private Function titulacion(cod_titulacion As String)
        Select Case UCase(cod_titulacion)
            Case "AP"
                Return "Aparejador/a"
            Case "AA"
                Return "Arquitecto/a Técnico/a"
            Case "IE"
                Return "Ingeniero/a de Edificacion"
            Case "GE"
                Return "Graduado/a en Edificación"
            Case "GC"
                Return "Graduado/a en Ciencia y Tecnología de la Edificación"
            Case "EU"
                Return "Título Europeo Reconocido"
            Case "EX"
                Return "Título Europeo Homologado"
            Case "GR"
                Return "Gradiado/a en Arquitectura Técnica"
        End Select
        Return Nothing
    End Function

    Private Sub AltaDeColegiadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AltaDeColegiadoToolStripMenuItem.Click
        ' The text must be numeric, which skips empty records and keeps the query text a number.
        ' The SELECT for that member number is then handed to
        ' funcionesAgentes.Imprimir_ALTA_Colegiado.
        If Not IsNumeric(tcolegiado0.Text) Then Exit Sub
        Dim sql As String = "SELECT * FROM colegiados WHERE CColegiado=" & tcolegiado0.Text
        funcionesAgentes.Imprimir_ALTA_Colegiado(sql)
    End Sub

End Class

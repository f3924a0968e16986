' Builds the fixed-width fields of MUSAAT history records: visa or file codes chosen by colegio
' province, zone codes from postal codes, and insured-member data read from the COLEGIADOS table.
' Queries run on cnColegio when the shared conexion string equals "cnColegio" and on cn otherwise.
' Visa_Ant holds the province rules, and N_Visado applies them to a contract found by number.
' LLenarColegiados fills one Ocolegiado slot and a summary line; almacenarRegistro copies such a
' slot into a schema-only row from newRegistroAux and imports it into DS_Musaat_Historicos. Data
' problems are appended to a caller-supplied message array; several methods log exceptions through
' AlmacenarERROR and return blank or Nothing, while LLenarColegiados lets them reach the caller.
Imports System.Data.SqlClient

Partial Public Class Historicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Untyped, so every use is late-bound; almacenarRegistro expects it to already hold a DataSet
    ''' with a MUSAAT_historico table, otherwise its ImportRow call fails and is logged.
    ''' </summary>
    Dim DS_Musaat_Historicos

    ''' <summary>
    ''' Returns the text between a removed "Cod_" prefix and the first dash. Because car is read
    ''' before the character is dropped, the dash is appended to rdo before the loop stops, and the
    ''' final Mid trims it: "Cod_123-ABC" gives rdo "123-" and result "123". With no dash, or a dash
    ''' first, a Mid call gets a negative length, the exception is swallowed and the function
    ''' returns Nothing.
    ''' </summary>
    Private Function ExtraerCodCliente(ByVal cadena As String) As String
        Dim rdo As String = ""
        Dim aux As String
        Dim car As String
        aux = Replace(cadena, "Cod_", "")
        car = Mid(aux, 1, 1)
        Try
            Do While car <> "-"
                rdo = rdo & Mid(aux, 1, 1)
                car = Mid(aux, 1, 1)
                aux = Mid(aux, 2, aux.Length - 1)
            Loop
            ExtraerCodCliente = Mid(rdo, 1, rdo.Length - 1)
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Maps the first two characters of a postal code to a zone code through MUSAAT_Codigos_Zona,
    ''' so "28001" queries Mcp "28"; with several matching rows the last one read wins.
    ''' </summary>
    Private Function BuscarenMUSAATCodZona(ByVal CodigoPostal As String) As String
        Dim Comando As New SqlCommand
        Dim Dr As DataRow
        Dim tablaProvincias As New DataTable
        Dim textoProvincia As String
        Dim strSQL As String

        Try
            textoProvincia = ""
            strSQL = "SELECT * FROM MUSAAT_Codigos_Zona WHERE Mcp=@Mcp"

            If conexion = "cnColegio" Then
                Comando = New SqlClient.SqlCommand(strSQL, cnColegio)
            Else
                Comando = New SqlClient.SqlCommand(strSQL, cn)
            End If
            Comando.Parameters.AddWithValue("@Mcp", Mid(CodigoPostal, 1, 2))
            tablaProvincias.Load(Comando.ExecuteReader)
            For Each Dr In tablaProvincias.Rows
                textoProvincia = Dr.Item("MCODIGOZONA")
            Next

            tablaProvincias = Nothing
            Comando = Nothing
            ' No match, or a code that is not exactly two characters long, falls back to the first
            ' two characters of G_ProvinciaColegio.
            If Len(textoProvincia) <> 2 Then
                textoProvincia = Mid(G_ProvinciaColegio, 1, 2)
            End If
            BuscarenMUSAATCodZona = textoProvincia

        Catch ex As Exception
            ' On failure the error is logged and the function returns Nothing instead of a code.
            AlmacenarERROR("Incidencia-271-0", ex.Message, "Procesar disco fomento Inicio Obra", False)
        End Try
    End Function
    ''' <summary>
    ''' Builds the 12-character visa field for a contract row, choosing the layout by the colegio's
    ''' province. In the provinces that require a visa number, a missing one adds a message to
    ''' VErrores and yields 12 spaces; any exception also yields 12 spaces.
    ''' </summary>
    Private Function Visa_Ant(ByVal Registro As DataRow, ByRef VErrores() As String) As String
        Dim rdo As String = ""
        Dim cadvisado As String = ""
        Dim pg As Long
        Dim fecha As Date

        Try
            Select Case UCase(G_ProvinciaColegio)
                Case "ALAVA"
                    cadvisado = Format(Registro.Item("fechavisado"), "dd/mm/yy")
                    fecha = "1/10/2016"
                    ' Records visaed on or after the cutoff use the common layout; older ones are
                    ' rebuilt from the numeric part of the file code.
                    If Registro.Item("fechavisado") >= fecha Then
                        rdo = Mid(Registro.Item("CodExpediente"), 5, 2) & Mid(Registro.Item("CodExpediente"), 8, 5) & Space(5)

                    Else
                        cadvisado = ""
                        cadvisado = Mid(Registro.Item("CodExpediente"), 8, 5)
                        If IsNumeric(cadvisado) = True Then
                            ' pg stays 0 when the extracted part is not numeric, which sends the
                            ' record to the four-digit layout below.
                            pg = CLng(cadvisado)
                        End If
                        If pg >= 10000 Then
                            rdo = PonerrellenocadDer(Trim(cadvisado), 12, " ")
                        Else

                            ' Characters 3 to 6 of CodExpediente are placed before the zero-padded
                            ' number, and the pair is padded to 12.
                            cadvisado = PonerrellenocadIzq(Trim(cadvisado), 4, "0")
                            Dim copia As String = Mid(Registro.Item("CodExpediente"), 3, 4)
                            If IsNumeric(copia) = True Then
                                copia = PonerrellenocadIzq(Trim(copia), 4, " ")
                            End If
                            rdo = PonerrellenocadDer(Trim(copia & cadvisado), 12, " ")
                        End If
                    End If
                Case "ALBACETE", "CIUDAD REAL"


                    ' A 12-character code starting with "V-" is reordered as number, dash,
                    ' two-character year: "V-2016-00123" becomes "00123-16" plus four spaces.
                    ' Other codes are only padded to 12.
                    If IsDBNull(Registro.Item("CodVisado")) = False Then
                        If Len(Registro.Item("CodVisado")) = 12 And Mid(Registro.Item("CodVisado"), 1, 2) = "V-" Then
                            rdo = Mid(Registro.Item("CodVisado"), 8, 5) & "-" & Mid(Registro.Item("CodVisado"), 5, 2) & Space(4)

                        Else
                            rdo = PonerrellenocadDer(Trim(Registro.Item("CodVisado")), 12, " ")

                        End If
                    Else
                        ' VErrores must already be an allocated array; UBound on an unallocated
                        ' one throws, and the catch then returns spaces without recording the
                        ' message.
                        ReDim Preserve VErrores(UBound(VErrores) + 1)

                        VErrores(UBound(VErrores)) = "El contrato " & Registro.Item("CodExpediente") & ", no tiene asignado un número de Visado."
                        Return Space(12)
                    End If


                ' Same rules as Albacete and Ciudad Real.
                Case "ASTURIAS"
                    If IsDBNull(Registro.Item("CodVisado")) = False Then
                        If Len(Registro.Item("CodVisado")) = 12 And Mid(Registro.Item("CodVisado"), 1, 2) = "V-" Then
                            rdo = Mid(Registro.Item("CodVisado"), 8, 5) & "-" & Mid(Registro.Item("CodVisado"), 5, 2) & Space(4)

                        Else
                            rdo = PonerrellenocadDer(Trim(Registro.Item("CodVisado")), 12, " ")

                        End If
                    Else
                        ReDim Preserve VErrores(UBound(VErrores) + 1)

                        VErrores(UBound(VErrores)) = "El contrato " & Registro.Item("CodExpediente") & ", no tiene asignado un número de Visado."
                        Return Space(12)
                    End If

                ' Here the cutoff is compared with the contract date, not the visa date.
                Case "CÁCERES", "CACERES"
                    cadvisado = Format(Registro.Item("fECHACONTRATO"), "dd/mm/yy")
                    fecha = "1/4/2016"
                    If Registro.Item("fECHACONTRATO") >= fecha Then
                        rdo = Mid(Registro.Item("CodExpediente"), 5, 2) & Mid(Registro.Item("CodExpediente"), 8, 5) & Space(5)

                    Else
                        cadvisado = ""
                        ' Older files end in "PL" or "CC": a trailing "P" keeps four digits behind
                        ' a leading zero, otherwise five digits are kept, so with the "00C" prefix
                        ' and the two characters from position 5 a full-length file code gives 12
                        ' characters.
                        If Registro.Item("CodExpediente").Substring(Registro.Item("CodExpediente").Length - 1, 1) = "P" Then
                            cadvisado = "0" & Mid(Registro.Item("CodExpediente"), 8, 4) & "PL"

                        Else
                            cadvisado = Mid(Registro.Item("CodExpediente"), 8, 5) & "CC"
                        End If
                        rdo = "00C" & Mid(Registro.Item("CodExpediente"), 5, 2) & cadvisado

                    End If
                Case "HUESCA"
                    ' Four characters from position 3, a zero and five characters from position 8
                    ' give 10 characters, padded to 12.
                    rdo = Mid(Registro.Item("CodExpediente"), 3, 4) & "0" & Mid(Registro.Item("CodExpediente"), 8, 5)
                    rdo = PonerrellenocadDer(rdo, 12, " ")

                Case "LA RIOJA"
                    ' A registry number, when present, replaces the file-code layout and is
                    ' zero-filled on the left to 12.
                    If IsDBNull(Registro.Item("n_Registro_CSD")) = True Then
                        rdo = Mid(Registro.Item("CodExpediente"), 5, 2) & Mid(Registro.Item("CodExpediente"), 8, 5) & Space(5)

                    Else
                        rdo = PonerrellenocadIzq(Registro.Item("n_Registro_CSD"), 12, "0")
                    End If


                Case Else
                    ' Common layout: characters 5-6 and 8-12 of CodExpediente plus five spaces, so
                    ' "E-2016-00123" becomes "1600123" followed by five spaces.
                    rdo = Mid(Registro.Item("CodExpediente"), 5, 2) & Mid(Registro.Item("CodExpediente"), 8, 5) & Space(5)
            End Select
            Visa_Ant = rdo
        Catch ex As Exception
            Visa_Ant = Space(12)
        End Try

    End Function
    ''' <summary>
    ''' Looks up the contract whose Ncontrato equals ampliacionOBRA and formats its visa field with
    ''' Visa_Ant. With several rows the last one wins; with none the result is an empty string
    ''' rather than 12 spaces. Query errors are logged and the current rdo is returned.
    ''' </summary>
    Private Function N_Visado(ByVal ampliacionOBRA As String, ByRef vErrores() As String) As String
        Dim rdo As String = ""
        Dim Cadena As String = ""
        Dim Comando As New SqlCommand
        Dim Dr As DataRow
        Dim tablaProvincias As New DataTable

        Try
            If conexion = "cnColegio" Then
                Comando = New SqlClient.SqlCommand("Select * from CONTRATOS WHERE Ncontrato = @Ncontrato", cnColegio)
            Else
                Comando = New SqlClient.SqlCommand("Select * FROM CONTRATOS WHERE Ncontrato = @Ncontrato", cn)
            End If
            Comando.Parameters.AddWithValue("@Ncontrato", ampliacionOBRA)
            tablaProvincias.Load(Comando.ExecuteReader)
            For Each Dr In tablaProvincias.Rows

                rdo = Visa_Ant(Dr, vErrores)

            Next

            Comando = Nothing
            tablaProvincias = Nothing
        Catch ex As Exception
            Cadena = ex.Message
            AlmacenarERROR("Incidencia-271-0", Cadena, "Procesar disco fomento Inicio Obra", False)

        End Try
        N_Visado = rdo
    End Function
    ''' <summary>
    ''' Returns the reordered code of the extended contract referenced by AmpliacionObra, or an
    ''' empty string when that column is null or zero. Albacete and Ciudad Real read CodVisado,
    ''' other provinces CodExpediente; both are rearranged as characters 8-12, a dash, characters
    ''' 5-6 and four spaces.
    ''' </summary>
    Private Function N_Visado_borrar(ByVal Registro As DataRow, ByRef vErrores() As String) As String
        Dim rdo As String = ""
        Dim cvisado As String = ""
        Try
            If IsDBNull(Registro.Item("AmpliacionObra")) = False Then
                If Registro.Item("AmpliacionObra") <> 0 Then
                    Select Case UCase(G_ProvinciaColegio)
                        Case "ALBACETE", "CIUDAD REAL"
                            cvisado = funcionesGenerales.LanzarSQL_String("Select CodVisado FROM CONTRATOS WHERE Ncontrato = " & Registro.Item("ampliacionOBRA"), conexion)


                            rdo = Mid(cvisado, 8, 5) & "-" & Mid(cvisado, 5, 2) & Space(4)

                        Case Else

                            cvisado = ""
                            cvisado = funcionesGenerales.LanzarSQL_String("SELECT CodExpediente FROM CONTRATOS WHERE Ncontrato = " & Registro.Item("ampliacionOBRA"), conexion)
                            rdo = Mid(cvisado, 8, 5) & "-" & Mid(cvisado, 5, 2) & Space(4)

                    End Select


                End If


            End If

        Catch ex As Exception
            AlmacenarERROR("Incidencia-271-0", ex.Message, "Procesar disco fomento Inicio Obra", False)
        End Try

        N_Visado_borrar = rdo
    End Function
    ''' <summary>
    ''' Fills Ocoleg(I) and lin(I) from one member's COLEGIADOS row. The array is passed ByVal, but
    ''' arrays are reference types, so changes to its element reach the caller. There is no
    ''' exception handler, so query errors propagate.
    ''' </summary>
    Private Sub LLenarColegiados(ByVal codigoColegiado As Integer, ByVal Ocoleg() As Ocolegiado, ByVal I As Integer, ByRef lin() As String, ByVal codContrato As Long, ByRef vError() As String)

        Dim garantia As String
        Dim malus As String
        Dim Comando As New SqlCommand
        Dim Comando2 As New SqlCommand
        Dim DrCOLEGIADO As DataRow
        Dim tablaColegiados As New DataTable
        Dim tablaColegiados2 As New DataTable

        Dim strSQL As String


        ' A zero code means the member comes from the contract's link in contratoscolegiados; with
        ' several linked members the last one read is used, and with none nothing is filled.
        If codigoColegiado = 0 Then
            strSQL = "select ccolegiado from colegiados, contratoscolegiados where cccolegiado=ccolegiado and cncontrato = " & codContrato
            If conexion = "cnColegio" Then
                Comando = New SqlClient.SqlCommand(strSQL, cnColegio)
            Else
                Comando = New SqlClient.SqlCommand(strSQL, cn)
            End If
            tablaColegiados.Load(Comando.ExecuteReader)
            For Each DrCOLEGIADO In tablaColegiados.Rows
                codigoColegiado = DrCOLEGIADO.Item("ccolegiado")
            Next
            tablaColegiados = Nothing
            Comando = Nothing
        End If
        If codigoColegiado <> 0 Then

            ''Rellenamos esta información

            strSQL = "SELECT * FROM COLEGIADOS WHERE Ccolegiado = " & codigoColegiado
            If conexion = "cnColegio" Then
                Comando = New SqlClient.SqlCommand(strSQL, cnColegio)
            Else
                Comando = New SqlClient.SqlCommand(strSQL, cn)
            End If
            tablaColegiados = New DataTable
            tablaColegiados.Load(Comando.ExecuteReader)
            For Each DrCOLEGIADO In tablaColegiados.Rows
                'Colegiados
                With Ocoleg(I)

                    ' AGREGAR becomes True only when conmusat is set and musaatplus holds one of
                    ' the four accepted values; any other value still fills the fields but leaves
                    ' AGREGAR False.
                    .AGREGAR = False

                    If DrCOLEGIADO.Item("conmusat") Then
                        If IsDBNull(DrCOLEGIADO.Item("musaatplus")) = False Then

                            Select Case UCase(DrCOLEGIADO.Item("musaatplus"))
                                Case "MUSAAT", "BÁSICA", "PLUS", "BASICA"
                                    .AGREGAR = True
                            End Select


                            .NIF_Aseg = PonerrellenocadDer(DrCOLEGIADO.Item("DNI"), 10, " ")

                            .NUM_POL = Space(8)
                            If IsDBNull(DrCOLEGIADO.Item("NMusaat")) = False Then
                                .NUM_MUT = Mid(Trim(DrCOLEGIADO.Item("NMusaat")), 1, 6)
                                .NUM_MUT = PonerrellenocadDer(.NUM_MUT, 6, " ")
                            Else
                                .NUM_MUT = Space(6)
                            End If

                            If IsNumeric(DrCOLEGIADO.Item("ImporteCobertura")) = True Then
                                ' garantia and malus feed only the summary line in lin(I), with
                                ' commas replaced by dots.
                                garantia = Format(DrCOLEGIADO.Item("ImporteCobertura"), "####0.00 €")
                            End If
                            garantia = Replace(garantia, ",", ".")

                            If IsNumeric(DrCOLEGIADO.Item("ImporteCobertura")) = True Then
                                ' The record value is zero-filled to 15 characters with a dot
                                ' decimal: under a comma-decimal culture, 1234.5 formats as
                                ' "1234,50", pads to "000000001234,50" and ends as
                                ' "000000001234.50".
                                .Garantia = PonerrellenocadIzq(Format(DrCOLEGIADO.Item("ImporteCobertura"), "####0.00"), 15, "0")

                            End If
                            .Garantia = Replace(.Garantia, ",", ".")


                            If IsNumeric(DrCOLEGIADO.Item("ResponsabilidadCivil")) = True Then
                                malus = Format(DrCOLEGIADO.Item("ResponsabilidadCivil"), "####0.00 €")
                            End If
                            malus = Replace(malus, ",", ".")

                            If IsNumeric(DrCOLEGIADO.Item("ResponsabilidadCivil")) = True Then
                                ' Coef_Sin is padded to five characters in the same way, so 1.25
                                ' becomes "01.25".
                                .Coef_Sin = PonerrellenocadIzq(Format(DrCOLEGIADO.Item("ResponsabilidadCivil"), "####0.00"), 5, "0")
                            End If

                            .Coef_Sin = Replace(.Coef_Sin, ",", ".")
                            .Nom_Apel = DrCOLEGIADO.Item("Nombre")
                            .Nom_Apel = PonerrellenocadDer(.Nom_Apel, 30, " ")

                            lin(I) = "     Colegiado " & DrCOLEGIADO.Item("CColegiadoOficial") & " Garantia = " & garantia & ", Malus= " & malus

                        Else
                            ' A member with conmusat set but no musaatplus value is reported in
                            ' vError and keeps AGREGAR False.
                            ReDim Preserve vError(UBound(vError) + 1)
                            vError(UBound(vError)) = "Error el colegiado: " & DrCOLEGIADO.Item("CCOLEGIADOOFICIAL") & " no tiene asignado correctamente MUSAAT " & "Arreglelo y vuelva a intentarlo"

                        End If
                    Else
                        .AGREGAR = False ' No tengo museat

                    End If
                End With

            Next
            tablaColegiados = Nothing
            Comando = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Copies the member's fixed-width fields into datosMaque and imports the row into
    ''' DS_Musaat_Historicos; Coef_Sin is stored in the COEF_PER column. ImportRow adds a copy, so
    ''' later changes to datosMaque do not reach the stored row.
    ''' </summary>
    Private Sub almacenarRegistro(ByVal datosMaque As DataRow, ByVal Ocoleg As Ocolegiado, ByVal vPorcentaje As String)
        Try

            datosMaque.Item("NIF_ASEG") = Ocoleg.NIF_Aseg
            datosMaque.Item("NUM_POL") = Ocoleg.NUM_POL
            datosMaque.Item("NUM_MUT") = Ocoleg.NUM_MUT
            datosMaque.Item("PORCENT") = vPorcentaje
            datosMaque.Item("PRIMA_T") = Ocoleg.Prima_T
            datosMaque.Item("GARANTIA") = Ocoleg.Garantia
            datosMaque.Item("COEF_PER") = Ocoleg.Coef_Sin
            datosMaque.Item("NOM_APEL") = Ocoleg.Nom_Apel

            DS_Musaat_Historicos.Tables("MUSAAT_historico").ImportRow(datosMaque)

        Catch ex As Exception
            AlmacenarERROR("Incidencia-271-1", ex.Message, "Procesar disco fomento Inicio Obra", False)
        End Try

    End Sub
    ''' <summary>
    ''' Returns a new row with the MUSAAT_historico schema. The WHERE 0&gt;1 filter loads no data,
    ''' only the columns. The row is added to a private DataTable, so it is in the Added state and
    ''' keeps that state when almacenarRegistro imports it. Errors are logged and Nothing is
    ''' returned.
    ''' </summary>
    Private Function newRegistroAux() As DataRow
        Try
            Dim DAdatosMaque As SqlDataAdapter
            Dim DSAux As New DataSet
            Dim DTAux As DataTable


            If conexion = "cnColegio" Then
                DAdatosMaque = New SqlClient.SqlDataAdapter("Select * from MUSAAT_historico WHERE 0>1", cnColegio)
            Else
                DAdatosMaque = New SqlClient.SqlDataAdapter("Select * from MUSAAT_historico WHERE 0>1", cn)
            End If
            DAdatosMaque.Fill(DSAux, "MUSAAT_historico")
            Dim DcomAux As SqlCommandBuilder = New SqlCommandBuilder(DAdatosMaque)
            DAdatosMaque.InsertCommand = DcomAux.GetInsertCommand
            DTAux = DSAux.Tables("MUSAAT_historico")
            newRegistroAux = DTAux.Rows.Add()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-271-2", ex.Message, "Procesar disco fomento Inicio Obra", False)
        End Try
    End Function

End Class

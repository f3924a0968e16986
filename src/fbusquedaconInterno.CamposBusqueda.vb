' Builds pieces of a search query for one of six search rows on the form, each row being a combo
' box that names a field and a text box that holds the value. CampoBusqueda looks up the chosen
' field in Aux_busqueda_Contratos and adds that row's table text to SQLTablas and its Where text
' to SQLWhere. It then turns the typed value into a condition appended to SQLWhere2, asking for an
' upper bound through an InputBox for numeric and date fields. These accumulators and
' numPropietarios live outside this method, so calls for several rows build up one combined query,
' and CambiarComaxPunto turns comma-decimal input into the dot form the SQL text needs.
Partial Public Class fbusquedaconInterno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only indices 0 to 5 are handled, one per search row, and the same index picks both the
    ''' lookup text here and the value read inside the loop.
    ''' </summary>
    Private Sub CampoBusqueda(ByVal indice As Integer)
        Dim campo As String
        Dim Sql2 As String = ""
        Dim ValorBusqueda As String
        Dim CampoBuscadoHumano As String
        Dim ValorDesde As String
        Dim i As Integer
        Dim vFechaDes As String
        Dim vFechaHas As String
        Dim CadenaError As String
        Dim dtbTemp As New DataTable
        Dim cmdTemp As SqlClient.SqlCommand
        Dim numero As String
        Dim valoria As String
        Dim x As Object
        Dim ValorHasta As String
        Dim texto1 As String
        Dim r As DataRow
        Dim CadenaLanzar As String
        Dim retorno As Long
        Dim kk As Integer
        Dim vv As Integer

        Try
            Select Case indice
                Case 0
                    CadenaLanzar = "Select * from Aux_busqueda_Contratos where NombreCampoRetocado='" & Replace(cbo_busqueda0.Text, "'", "''") & "'"
                Case 1
                    CadenaLanzar = "Select * from Aux_busqueda_Contratos where NombreCampoRetocado='" & Replace(cbo_busqueda1.Text, "'", "''") & "'"
                Case 2
                    CadenaLanzar = "Select * from Aux_busqueda_Contratos where NombreCampoRetocado='" & Replace(cbo_busqueda2.Text, "'", "''") & "'"
                Case 3
                    CadenaLanzar = "Select * from Aux_busqueda_Contratos where NombreCampoRetocado='" & Replace(cbo_busqueda3.Text, "'", "''") & "'"
                Case 4
                    CadenaLanzar = "Select * from Aux_busqueda_Contratos where NombreCampoRetocado='" & Replace(cbo_busqueda4.Text, "'", "''") & "'"
                Case 5
                    CadenaLanzar = "Select * from Aux_busqueda_Contratos where NombreCampoRetocado='" & Replace(cbo_busqueda5.Text, "'", "''") & "'"
            End Select

            ' Runs on the shared cnColegio connection. The rows returned describe the real column
            ' name, its type, and any table and Where text that searching on it requires.
            cmdTemp = New SqlClient.SqlCommand(CadenaLanzar, cnColegio)
            dtbTemp = New DataTable
            dtbTemp.Load(cmdTemp.ExecuteReader)
            dtbTemp.TableName = "TABLALECTURA"
            '---para cada elemento del datatable 
            For Each r In dtbTemp.Rows
                Campo = r.Item("NombreCampoReal")
                If IsDBNull(r.Item("Tablas")) = False Then
                    If r.Item("tablas") <> "" Then
                        ' InStr keeps a table fragment from being added twice when several search
                        ' rows use fields from the same tables. The Where text is still appended
                        ' on every call.
                        kk = InStr(SQLTablas, r.Item("Tablas"))
                        If kk = 0 Then
                            SQLTablas = SQLTablas & r.Item("Tablas")
                        End If
                        SQLWhere = SQLWhere & r.Item("Where")
                    Else
                    End If
                Else

                    SQLTablas = SQLTablas & ""
                    SQLWhere = SQLWhere & ""
                End If


                Select Case indice
                    Case 0
                        ValorBusqueda = txt_busqueda0.Text
                        CampoBuscadoHumano = cbo_busqueda0.Text
                    Case 1
                        ValorBusqueda = txt_busqueda1.Text
                        CampoBuscadoHumano = cbo_busqueda1.Text
                    Case 2
                        ValorBusqueda = txt_busqueda2.Text
                        CampoBuscadoHumano = cbo_busqueda2.Text
                    Case 3
                        ValorBusqueda = txt_busqueda3.Text
                        CampoBuscadoHumano = cbo_busqueda3.Text
                    Case 4
                        ValorBusqueda = txt_busqueda4.Text
                        CampoBuscadoHumano = cbo_busqueda4.Text
                    Case 5
                        ValorBusqueda = txt_busqueda5.Text
                        CampoBuscadoHumano = cbo_busqueda5.Text
                End Select

                'si estamos haciendo un control de propietarios multiplicamos el número de proopietarios que salgan
                'en cada caso ya que si por ejemplo coincide el nombre de gesiñalético en la primera y segunda dirección
                'del propietario, variables.numPropietarios será 4 y eso no es correcto
                retorno = 1
                ' Owner name and CIF searches count the matching PROPIETARIOS rows. That count
                ' multiplies numPropietarios, and every other field multiplies it by 1, leaving it
                ' unchanged.
                If UCase(Campo) = "PROPIETARIOS.NOMBRE" Then
                    retorno = LanzarSQL_Long("select count(*) from PROPIETARIOS where NOMBRE like '%" & Replace(ValorBusqueda, "'", "''") & "%'", "cnColegio")
                End If
                If UCase(Campo) = "PROPIETARIOS.CIF" Then
                    retorno = LanzarSQL_Long("select count(*) from PROPIETARIOS where CIF like '%" & Replace(ValorBusqueda, "'", "''") & "%'", "cnColegio")
                End If
                numPropietarios = numPropietarios * retorno

                ' Any of these four spellings produces IS NULL whatever the field type, before
                ' TipoCampo is looked at.
                If ValorBusqueda = "NULL" Or ValorBusqueda = "NULO" Or ValorBusqueda = "null" Or ValorBusqueda = "nulo" Then
                    Sql2 = " and " & Campo & " IS NULL"
                Else
                    x = r.Item("TipoCampo")
                    '******************* BUSQUEDAS NORMALES DE LAS INSERTADAS EN EL ARNUAL DE PROGRAMACIÓN*********************
                    If x = "WHERE" Then
                        'Hay que agrupar la condición SQL del campo en el SQLWhere suyo, puede tener más de uno
                        SQLWhere = SQLWhere & r.Item("Where")
                    Else
                        If x = "TextoTipo1" Then
                            ' Trim and UCase make the status words match regardless of case and
                            ' surrounding spaces. A word not listed leaves Sql2 as it was.
                            Select Case Trim(UCase(ValorBusqueda))
                                Case "ALTA"
                                    Sql2 = " AND " & Campo & " = 0"
                                Case "RECEPCIONADO"
                                    Sql2 = " AND " & Campo & " = 1"
                                Case "REGISTRADO"
                                    Sql2 = " AND " & Campo & " = 2"
                                Case "RETENIDO"
                                    Sql2 = " AND " & Campo & " = 3"
                                Case "REQUERIDO"
                                    Sql2 = " AND " & Campo & " = 4"
                                Case "REVISADO"
                                    ' REVISADO maps to 12, outside the order of the codes around
                                    ' it.
                                    Sql2 = " AND " & Campo & " = 12"
                                Case "VISADO"
                                    Sql2 = " AND " & Campo & " = 5"
                                Case "ANULADO"
                                    Sql2 = " AND " & Campo & "= 6"
                                Case "RENUNCIADO"
                                    Sql2 = " AND " & Campo & " = 7"
                                Case "DENEGADO"
                                    Sql2 = " AND " & Campo & " = 8"
                                Case "SUSPENDIDO"
                                    Sql2 = " AND " & Campo & " = 9"
                                ' Several spellings of ANEXOS, including the decorated forms, all
                                ' map to the same code 10.
                                Case "ANEXOS", "ANEXO", "ANEX",
                                     "¡¡ ANEXOS !!", "¡ ANEXOS !", "¡ANEXOS!", "¡¡ANEXOS!!", "- ANEXOS -", "-- ANEXOS --", "--ANEXOS--", "-ANEXOS-"
                                    Sql2 = " AND " & Campo & " = 10"
                                Case "CORREGIDO"
                                    Sql2 = " AND " & Campo & " = 11"
                                    'Filtros de Visado PROPIETARIO
                                Case "VISADO PEND", "VISADOR PEND", "VISADOR-PEND", "VISADOR", "VISADORPENDIENTE", "VISADO-PEND", "VISADOP", "VISADORP", "VISADORPEN", "VISADORPEND", "PEND", "PENDIENTE", "PENDIENTES"
                                    Sql2 = " AND " & Campo & " = 13"
                                Case "VISADO OK", "VISADOR OK", "VISADOR-OK", "OK", "VISADO-OK", "VISADOOK", "VISADOR-O", "VISADOROK"
                                    Sql2 = " AND " & Campo & " = 14"
                                Case "FINALIZADO"
                                    Sql2 = " AND " & Campo & " = 15"
                                Case "PARALIZADO"
                                    Sql2 = " AND " & Campo & " = 16"
                            End Select
                        Else
                            If x = "Texto" Then 'Tipo texto
                                ' Unlike the check at the top, this comparison is case-sensitive,
                                ' so only "NULO" and "VACIO" typed in capitals match, and "VACIO"
                                ' counts as NULL here.
                                If ValorBusqueda = "NULO" Or ValorBusqueda = "VACIO" Then
                                    Sql2 = " and " & Campo & " IS NULL"
                                Else
                                    If ValorBusqueda = "LLENO" Then
                                        ' "LLENO" asks for a non-empty value.
                                        Sql2 = " and " & Campo & "<>''"
                                    Else
                                        ' Wildcards on both sides give a contains match. The CI_AI
                                        ' collation ignores case and accents, so typing "garcia"
                                        ' also finds "García".
                                        Sql2 = " and " & Campo & " like '%" & Replace(ValorBusqueda, "'", "''") & "%' COLLATE Modern_Spanish_CI_AI "
                                    End If
                                End If
                            Else
                                If x = "TextoExacto" Then
                                    Sql2 = " and " & Campo & " = '" & Replace(ValorBusqueda, "'", "''") & "' COLLATE Modern_Spanish_CI_AI "
                                Else
                                    If x = "Numerico" Then ' Tipo numérico
                                        ' The typed value becomes the lower bound, for example
                                        ' "10" gives " and Campo>=10".
                                        ValorDesde = CambiarComaxPunto(ValorBusqueda)
                                        Sql2 = " and " & Campo & ">=" & ValorDesde

                                        ' The box is prefilled with the same value, so accepting
                                        ' it gives an exact range such as >=10 AND <=10. A
                                        ' non-numeric reply or Cancel, which returns an empty
                                        ' string, leaves only the lower bound.
                                        valoria = InputBox(CampoBuscadoHumano & " intervalo máximo:", "Selección del intervalo", ValorBusqueda)

                                        If IsNumeric(valoria) = True Then
                                            ValorHasta = CambiarComaxPunto(valoria)
                                            Sql2 = Sql2 & " AND " & Campo & "<=" & ValorHasta
                                        End If
                                    Else
                                        If x = "NumericoSimple" Then ' Tipo numérico
                                            ValorDesde = CambiarComaxPunto(ValorBusqueda)
                                            ' Single-value numeric fields ask for no interval and
                                            ' use equality.
                                            Sql2 = " and " & Campo & "=" & ValorDesde
                                        Else
                                            If x = "Fecha" Then
                                                ' If TratarFechas returns an empty string the lower
                                                ' bound is left out. The 00:00 suffix starts the
                                                ' range at the beginning of that day.
                                                vFechaDes = TratarFechas(ValorBusqueda)
                                                If vFechaDes <> "" Then
                                                    Sql2 = " and " & Campo & ">='" & vFechaDes & " 00:00'"
                                                End If

                                                ' The upper date is prefilled with
                                                ' G_FechaServidor_S. The 23:59 suffix makes the
                                                ' range include the whole last day.
                                                vFechaHas = InputBox(CampoBuscadoHumano & " intervalo máximo:", "Selección del intervalo", G_FechaServidor_S)
                                                vFechaHas = TratarFechas(vFechaHas)
                                                If vFechaHas <> "" Then
                                                    Sql2 = Sql2 & " and " & Campo & "<='" & vFechaHas & " 23:59'"
                                                End If
                                            Else
                                                If x = "Booleano" Then
                                                    ' Only these exact spellings count as yes. Anything
                                                    ' else, including an empty box, searches for 0.
                                                    If ValorBusqueda = "s" Or ValorBusqueda = "S" Or ValorBusqueda = "SI" Or ValorBusqueda = "SÍ" Or ValorBusqueda = "Si" Or ValorBusqueda = "si" Or ValorBusqueda = "Sí" Or ValorBusqueda = "true" Or ValorBusqueda = "True" Or ValorBusqueda = "Verdadero" Then
                                                        '------------- es un check ---
                                                        Sql2 = " and " & Campo & " = 1"
                                                    Else
                                                        Sql2 = " and " & Campo & " = 0"
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            'acumulamos las condiciones en las tres variables de trabajo
            SQLWhere2 = SQLWhere2 & Sql2
            ' Sql2 is appended once after the loop, so when the lookup returns several rows, only
            ' the condition left by the last row that set one reaches SQLWhere2.
            dtbTemp = Nothing
            cmdTemp = Nothing
        Catch ex As Exception
            ' Inside the Catch, Err still carries the exception's number and description.
            CadenaError = "Incidencia: " & Err.Number & " " & Err.Description
            MsgBox(CadenaError, MsgBoxStyle.Critical, "GESCOAAT")
            ' The error is shown to the user and also recorded through AlmacenarERROR with a fixed
            ' code.
            AlmacenarERROR("Incidencia-86", CadenaError, "FALLO FUNCION BUSQUEDA EN fbusquedas2", False)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the number as text with a dot decimal, or "0" for non-numeric input. IsNumeric and
    ''' Fix read the comma using the current culture, which is expected to treat it as the decimal
    ''' separator.
    ''' </summary>
    Public Function CambiarComaxPunto(ByVal nOriginal As String) As String
        Dim nDestino As Double
        Dim vEntero As Long
        Dim vDecimal As Integer
        Dim vDecimales As String
        Dim cadenavuelta As String
        vDecimales = ""
        'Cambia los decimales de coma por punto para grabar en SQL
        If IsNumeric(nOriginal) = True Then
            ' Fix truncates toward zero, so the whole part is taken without rounding, for example
            ' "12,5" gives 12.
            vEntero = Fix(nOriginal)
            vDecimal = InStr(nOriginal, ",")
            If vDecimal > 0 Then
                ' Everything after the first comma is copied as typed, so "12,50" becomes "12.50"
                ' and trailing zeros are kept.
                vDecimales = Mid(nOriginal, vDecimal + 1, Len(nOriginal) - vDecimal).ToString
                vDecimales = "." & vDecimales
            End If
            cadenavuelta = vEntero & vDecimales
            ' Fix turns "-0,5" into 0, which drops the sign. The "-" is restored here, so the
            ' result is "-0.5" rather than "0.5".
            If vEntero = 0 AndAlso Trim(nOriginal).StartsWith("-") Then cadenavuelta = "-" & cadenavuelta
        Else
            ' The Integer 0 is converted to the string "0", so a bad value searches for zero
            ' instead of leaving a gap in the SQL.
            cadenavuelta = 0
        End If
        CambiarComaxPunto = cadenavuelta
    End Function
End Class

Imports System.Data.SqlClient
Imports ClosedXML.Excel
Imports Newtonsoft.Json



Partial Public Class fbusquedacon
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For search box indice (0 to 5), looks up the chosen display name in Aux_busqueda_Contratos
    ''' and adds that field's joins and conditions for the typed text to the shared SQLTablas,
    ''' SQLWhere and SQLWhere2, which VolcarExcel_x_CAMPOS clears first and joins into one query
    ''' afterwards. Any other indice leaves t2 unset, so the command fails and the catch shows and
    ''' logs the error.
    ''' </summary>
    Private Sub CampoBusqueda(indice As Integer)
        Dim campo As String
        Dim t1 As String
        Dim t2 As String
        Dim t3 As String
        Dim indpos As Integer
        Dim fechas1 As String
        Dim fechas2 As String
        Dim SQLextra As String = ""
        Dim TablaNdx As New DataTable
        Dim numProp As Long

        Try
            Select Case indice
                Case 0
                    ' Doubling single quotes keeps a display name containing an apostrophe inside
                    ' the SQL literal.
                    t2 = "Select * from Aux_busqueda_Contratos where NombreCampoRetocado='" & Replace(cbo_busqueda0.Text, "'", "''") & "'"
                Case 1
                    t2 = "Select * from Aux_busqueda_Contratos where NombreCampoRetocado='" & Replace(cbo_busqueda1.Text, "'", "''") & "'"
                Case 2
                    t2 = "Select * from Aux_busqueda_Contratos where NombreCampoRetocado='" & Replace(cbo_busqueda2.Text, "'", "''") & "'"
                Case 3
                    t2 = "Select * from Aux_busqueda_Contratos where NombreCampoRetocado='" & Replace(cbo_busqueda3.Text, "'", "''") & "'"
                Case 4
                    t2 = "Select * from Aux_busqueda_Contratos where NombreCampoRetocado='" & Replace(cbo_busqueda4.Text, "'", "''") & "'"
                Case 5
                    t2 = "Select * from Aux_busqueda_Contratos where NombreCampoRetocado='" & Replace(cbo_busqueda5.Text, "'", "''") & "'"
            End Select

            Dim dctAux_balance As New SqlCommand(t2, cn)
            TablaNdx = New DataTable
            TablaNdx.Load(dctAux_balance.ExecuteReader)
            TablaNdx.TableName = "TABLALECTURA"

            ' One display name can map to several rows, and each row contributes its own column,
            ' tables and condition.
            For Each item As DataRow In TablaNdx.Rows
                campo = item.Item("NombreCampoReal")
                If Not IsDBNull(item.Item("Tablas")) Then
                    If item.Item("tablas") <> "" Then
                        ' A plain substring test, so a TABLAS fragment already contained in
                        ' SQLTablas is not added twice, while its Where fragment is appended every
                        ' time.
                        indpos = InStr(SQLTablas, item.Item("Tablas"))
                        If indpos = 0 Then
                            SQLTablas = SQLTablas & item.Item("Tablas")
                        End If
                        SQLWhere = SQLWhere & item.Item("Where")
                    End If
                Else
                    SQLTablas = SQLTablas + ""
                    SQLWhere = SQLWhere + ""
                End If
                ' t3 is the typed criterion and t1 the field's display name, which later labels
                ' the interval prompts.
                Select Case indice
                    Case 0
                        t3 = txt_busqueda0.Text
                        t1 = cbo_busqueda0.Text
                    Case 1
                        t3 = txt_busqueda1.Text
                        t1 = cbo_busqueda1.Text
                    Case 2
                        t3 = txt_busqueda2.Text
                        t1 = cbo_busqueda2.Text
                    Case 3
                        t3 = txt_busqueda3.Text
                        t1 = cbo_busqueda3.Text
                    Case 4
                        t3 = txt_busqueda4.Text
                        t1 = cbo_busqueda4.Text
                    Case 5
                        t3 = txt_busqueda5.Text
                        t1 = cbo_busqueda5.Text
                End Select

                ' numProp counts owners matching the name or CIF text; other fields leave it at 1.
                numProp = 1
                If UCase(campo) = "PROPIETARIOS.NOMBRE" Then
                    numProp = LanzarSQL_Long("select count(*) from PROPIETARIOS where NOMBRE like '%" & Replace(t3, "'", "''") & "%' COLLATE Modern_Spanish_CI_AI ", "cn")
                End If
                If UCase(campo) = "PROPIETARIOS.CIF" Then
                    numProp = LanzarSQL_Long("select count(*) from PROPIETARIOS where CIF like '%" & Replace(t3, "'", "''") & "%'", "cn")
                End If

                ' The counts multiply into numPropietarios, so one owner search with no matches
                ' makes it 0. For example, 3 name matches and 2 CIF matches, starting from 1, give
                ' 6.
                numPropietarios = numPropietarios * numProp

                ' Only these four exact spellings count as a null search; "Null", for example,
                ' goes on to the per-type handling.
                If t3 = "NULL" Or t3 = "NULO" Or t3 = "null" Or t3 = "nulo" Then
                    SQLextra = " and " & campo & " IS NULL"
                Else
                    ' SQLextra is replaced on each row rather than added to, so only the condition
                    ' last set in the loop reaches SQLWhere2.
                    Select Case item.Item("TipoCampo")
                        Case "WHERE"
                            SQLWhere = SQLWhere & item.Item("Where")
                        Case "TextoTipo1"
                            ' TextoTipo1 turns a state word into its stored code: "visado" becomes
                            ' VISADO and gives "= 5". An unmatched word leaves SQLextra as it was,
                            ' so no state filter is added.
                            t3 = Trim(UCase(t3))
                            If t3 = "ALTA" Then
                                SQLextra = " AND " & campo & " = 0"
                            ElseIf t3 = "RECEPCIONADO" Then
                                SQLextra = " AND " & campo & " = 1"
                            ElseIf t3 = "REGISTRADO" Then
                                SQLextra = " AND " & campo & " = 2"
                            ElseIf t3 = "RETENIDO" Then
                                SQLextra = " AND " & campo & " = 3"
                            ElseIf t3 = "REQUERIDO" Then
                                SQLextra = " AND " & campo & " = 4"
                            ElseIf t3 = "REVISADO" Then
                                SQLextra = " AND " & campo & " = 12"
                            ElseIf t3 = "VISADO" Then
                                SQLextra = " AND " & campo & " = 5"
                            ElseIf t3 = "ANULADO" Then
                                SQLextra = " AND " & campo & "= 6"
                            ElseIf t3 = "RENUNCIADO" Then
                                SQLextra = " AND " & campo & " = 7"
                            ElseIf t3 = "DENEGADO" Then
                                SQLextra = " AND " & campo & " = 8"
                            ElseIf t3 = "SUSPENDIDO" Then
                                SQLextra = " AND " & campo & " = 9"
                            ElseIf t3 = "ANEXOS" Or t3 = "ANEXO" Or t3 = "ANEX" Or t3 = "¡¡ ANEXOS !!" Or t3 = "¡ ANEXOS !" Or t3 = "¡ANEXOS!" Or t3 = "¡¡ANEXOS!!" Or t3 = "- ANEXOS -" Or t3 = "-- ANEXOS --" Or t3 = "--ANEXOS--" Or t3 = "-ANEXOS-" Then
                                SQLextra = " AND " & campo & " = 10"
                            ElseIf t3 = "CORREGIDO" Then
                                SQLextra = " AND " & campo & " = 11"
                            ElseIf t3 = "VISADO PEND" Or t3 = "VISADOR PEND" Or t3 = "VISADOR-PEND" Or t3 = "VISADOR" Or t3 = "VISADORPENDIENTE" Or t3 = "VISADO-PEND" Or t3 = "VISADOP" Or t3 = "VISADORP" Or t3 = "VISADORPEN" Or t3 = "VISADORPEND" Or t3 = "PEND" Or t3 = "PENDIENTE" Or t3 = "PENDIENTES" Then
                                SQLextra = " AND " & campo & " = 13"
                            ElseIf t3 = "VISADO OK" Or t3 = "VISADOR OK" Or t3 = "VISADOR-OK" Or t3 = "OK" Or t3 = "VISADO-OK" Or t3 = "VISADOOK" Or t3 = "VISADOR-O" Or t3 = "VISADOROK" Then
                                SQLextra = " AND " & campo & " = 14"
                            ElseIf t3 = "FINALIZADO" Then
                                SQLextra = " AND " & campo & " = 15"
                            ElseIf t3 = "PARALIZADO" Then
                                SQLextra = " AND " & campo & " = 16"
                            End If
                        Case "Texto"
                            ' This compares the raw text: lowercase "nulo" was already caught
                            ' above, but "vacio" falls through to a LIKE search.
                            If t3 = "NULO" Or t3 = "VACIO" Then
                                SQLextra = " and " & campo & " IS NULL"
                            ElseIf t3 = "LLENO" Then
                                ' Rows where the column is NULL also fail "<>''", so only
                                ' non-empty values match.
                                SQLextra = " and " & campo & "<>''"
                            Else
                                ' The Modern_Spanish_CI_AI collation makes this contains-search
                                ' ignore case and accents.
                                SQLextra = " and " & campo & " like '%" & Replace(t3, "'", "''") & "%' COLLATE Modern_Spanish_CI_AI "
                            End If
                        Case "TextoExacto"
                            SQLextra = " and " & campo & " = '" & Replace(t3, "'", "''") & "' COLLATE Modern_Spanish_CI_AI "
                        Case "Numerico"
                            ' si nos ponene un valor numerico, lo convertimos y lo buscamos mayor o igual que el texto activo
                            t2 = CambiarComaxPunto(t3)
                            ' The lower bound goes in unquoted, as returned by CambiarComaxPunto.
                            ' The prompt for the upper bound defaults to the same text. Typing
                            ' "1500,5" and accepting the default gives ">=1500.5 AND <=1500.5".
                            ' Cancelling returns "", which is not numeric, so no upper bound is
                            ' added.
                            SQLextra = " and " & campo & ">=" & t2
                            t3 = InputBox(t1 & " intervalo máximo:", "Selección del intervalo", t3)
                            If IsNumeric(t3) Then
                                t2 = CambiarComaxPunto(t3)
                                SQLextra = SQLextra & " AND " & campo & "<=" & t2
                            End If

                        Case "NumericoSimple"
                            t2 = CambiarComaxPunto(t3)
                            ' An exact match on the converted number, with no interval prompt.
                            SQLextra = " and " & campo & "=" & t2
                        Case "Fecha"
                            ' An empty result from TratarFechas skips the lower bound. The upper
                            ' bound is asked for separately, defaulting to the server date, and
                            ' runs to 23:59 of that day.
                            fechas1 = TratarFechas(t3)
                            If fechas1 <> "" Then
                                SQLextra = " and " & campo & ">='" & fechas1 & " 00:00'"
                            End If
                            fechas2 = InputBox(t1 & " intervalo máximo:", "Selección del intervalo", G_FechaServidor_S)
                            fechas2 = TratarFechas(fechas2)
                            If fechas2 <> "" Then
                                SQLextra = SQLextra & " and " & campo & "<='" & fechas2 & " 23:59'"
                            End If
                        Case "Booleano"
                            ' Only these spellings mean true. Any other text, including "YES" or
                            ' an empty string, searches for 0.
                            If t3 = "s" Or t3 = "S" Or t3 = "SI" Or t3 = "SÍ" Or t3 = "Si" Or t3 = "si" Or t3 = "Sí" Or t3 = "true" Or t3 = "True" Or t3 = "Verdadero" Then
                                SQLextra = " and " & campo & " = 1"
                            Else
                                SQLextra = " and " & campo & " = 0"
                            End If
                    End Select
                End If
            Next
            ' The condition is appended once, after all rows for this box are processed.
            SQLWhere2 = SQLWhere2 & SQLextra

            TablaNdx = Nothing
            dctAux_balance = Nothing


        Catch ex As Exception
            ' The message is built from the Err object, which reflects the exception just caught.
            Dim error1 As String = "Incidencia: " & Err.Number & " " & Err.Description
            MsgBox(error1, MsgBoxStyle.Critical, "GESCOAAT")
            AlmacenarERROR("Incidencia-86", error1, "FALLO FUNCION BUSQUEDA EN fbusquedas2", False)
        End Try

    End Sub
    ''' <summary>
    ''' Rewrites a comma-decimal number as a dot-decimal string usable as a SQL literal. It keeps
    ''' the truncated integer part and copies the digits after the first comma verbatim, so "12,50"
    ''' becomes "12.50".
    ''' </summary>
    Public Function CambiarComaxPunto(ByVal nOriginal As String) As String
        Dim nTrans As String = ""
        Dim nInt As Double
        Dim ID As Integer
        Dim indpos As Integer
        Dim nAux As Long

        'Limpiar el valor para trabajar con numeros
        If IsNumeric(nOriginal) Then
            ' Fix truncates toward zero, so "-3,2" gives -3 and a result of "-3.2".
            nAux = Fix(nOriginal)
            indpos = InStr(nOriginal, ",")
            If indpos > 0 Then
                nTrans = Mid(nOriginal, indpos + 1, Len(nOriginal) - indpos)
                nTrans = "." & nTrans
            End If

            ' For "-0,5" the integer part is 0 and loses its sign, so the minus is put back to
            ' give "-0.5".
            If nAux = 0 AndAlso Trim(nOriginal).StartsWith("-") Then Return "-" & nAux & nTrans
            nOriginal = nAux & nTrans

            Return nOriginal
        Else
            ' Text that is not numeric becomes "0", so a Numerico search on such text filters on
            ' ">=0".
            Return 0
        End If

    End Function

End Class

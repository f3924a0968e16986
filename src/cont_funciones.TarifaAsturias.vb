' Tariff helpers: one turns a rule code and a budget into a bracketed tariff code, and the other
' reads one numeric field from a table row matched by norma. Both log failures through
' AlmacenarERROR and return a default rather than throwing.
Partial Module cont_funciones

    Public Function ConvertirTarifa_Asturias(ByVal vNorma As String, ByVal Presupuesto As Double) As String
        Dim resultado As String = ""
        Try
            ' Uppercasing lets "13f" match "13F". A code not listed below comes back uppercased
            ' with no suffix.
            Dim norma As String = UCase(vNorma)
            resultado = norma
            Select Case norma
                ' Upper bounds are inclusive, with six two-digit suffixes. For example, "12" with
                ' 45000 gives "1202", 300000 gives "1205" and 300001 gives "1206". A NaN budget
                ' fails every comparison and gets no suffix.
                Case "11", "12", "13", "15"
                    If Presupuesto <= 30000 Then
                        resultado = norma & "01"
                    ElseIf Presupuesto <= 60000 Then
                        resultado = norma & "02"
                    ElseIf Presupuesto <= 100000 Then
                        resultado = norma & "03"
                    ElseIf Presupuesto <= 150000 Then
                        resultado = norma & "04"
                    ElseIf Presupuesto <= 300000 Then
                        resultado = norma & "05"
                    ElseIf Presupuesto > 300000 Then
                        resultado = norma & "06"
                    End If
                ' There are seven one-digit suffixes, starting at 10000. For example, "13F" with
                ' 5000 gives "13F1" and 120000 gives "13F5".
                Case "13F", "16F"
                    If Presupuesto <= 10000 Then
                        resultado = norma & "1"
                    ElseIf Presupuesto <= 30000 Then
                        resultado = norma & "2"
                    ElseIf Presupuesto <= 60000 Then
                        resultado = norma & "3"
                    ElseIf Presupuesto <= 100000 Then
                        resultado = norma & "4"
                    ElseIf Presupuesto <= 150000 Then
                        resultado = norma & "5"
                    ElseIf Presupuesto <= 300000 Then
                        resultado = norma & "6"
                    ElseIf Presupuesto > 300000 Then
                        resultado = norma & "7"
                    End If
                ' The first bracket reaches 100000 and the last starts above 1000000. For example,
                ' "17" with 2000000 gives "1705".
                Case "14", "17"
                    If Presupuesto <= 100000 Then
                        resultado = norma & "01"
                    ElseIf Presupuesto <= 150000 Then
                        resultado = norma & "02"
                    ElseIf Presupuesto <= 300000 Then
                        resultado = norma & "03"
                    ElseIf Presupuesto <= 1000000 Then
                        resultado = norma & "04"
                    ElseIf Presupuesto > 1000000 Then
                        resultado = norma & "05"
                    End If
            End Select
        Catch ex As Exception
            AlmacenarERROR("Incidencia-393", ex.Message, "CALCULO TARIFA", False)
        End Try
        Return resultado
    End Function

    Public Function CalcularTarifa_Asturias(ByVal Norma As String, ByVal CAMPO As String, Optional ByVal tabla As String = "Normas") As Double
        Dim cmd As New SqlClient.SqlCommand
        Dim DT As New DataTable
        Dim valor As Double = 0
        Try
            ' Only the norma value is bound as a parameter; the table name is placed into the SQL
            ' text.
            Dim SQL As String = "Select * from " & tabla & "  WHERE norma=@norma"
            cmd = New SqlClient.SqlCommand(SQL, cn)
            cmd.Parameters.AddWithValue("@norma", If(Norma, ""))
            ' ExecuteReader requires cn to be open already, because this method never opens it.
            DT.Load(cmd.ExecuteReader())
            For Each fila As DataRow In DT.Rows
                ' When several rows match, the last row's value wins. No rows leaves 0. A DBNull
                ' or non-numeric field throws, which the catch logs.
                valor = CDbl(fila(CAMPO))
            Next
            DT = Nothing
            cmd = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-392", ex.Message, "CALCULO TARIFA", False)
        End Try
        ' Returns 0 when nothing matched or when an error happened before any value was read.
        Return valor
    End Function

End Module

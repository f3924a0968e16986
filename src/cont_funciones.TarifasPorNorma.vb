' Each function here looks up a fee for a regulatory norm code and reads it from the shared
' connection cn, which must already be open because SqlCommand.ExecuteReader needs an open
' connection. Every function builds a norma key from its inputs, runs a SELECT filtered by @norma,
' and reads the column named by Campo. Table names come in through aniotabla and are concatenated
' into the SQL; CalcularTarifa_LEON uses normas2017 instead. All functions except
' CalcularTarifa_LEON catch exceptions, log them through AlmacenarERROR and return whatever value
' was held at that point. When several rows match, the last one read wins, except in
' CalcularDIP_ALAVA, which walks price brackets.
Imports System.Data.SqlClient

Partial Module cont_funciones


    ''' <summary>
    ''' Walks the bracket rows of the norm in ascending pem order, remembering the Campo value and
    ''' pem of the last row below PEM. The first row whose pem is at least PEM gives the result:
    ''' that row's Campo value, plus the remembered value, plus one increment of its Campo value for
    ''' each full MULTIPLICA step of PEM above the previous bracket. For example, a previous row at
    ''' pem 100000 with value 200 and a row at pem 200000 with value 20 and MULTIPLICA 10000 give,
    ''' for PEM 150000, 200 + 5*20 + 20 = 320.
    ''' </summary>
    Public Function CalcularDIP_ALAVA(ByVal TI As String, ByVal tipoO As String, ByVal PEM As Double, ByVal Campo As String, ByVal aniotabla As String) As Double
        Dim com As New SqlClient.SqlCommand
        Dim ds As New DataTable()
        Dim q As String
        Dim dr As DataRow
        Dim imp As Double = 0
        Dim imp_acum As Double = 0
        Dim imp_incremento As Double = 0
        Dim PEM_ant As Double = 0
        CalcularDIP_ALAVA = 0

        Try
            ' Types 11 and 12 with work type 91, 92 or 93 share the tariff rows stored under norma
            ' 125.
            If TI = "11" Or TI = "12" Then
                If tipoO = "91" Or tipoO = "92" Or tipoO = "93" Then TI = "125"
            End If

            q = "Select * from " & aniotabla & "  WHERE norma=@norma ORDER BY pem"
            com = New SqlClient.SqlCommand(q, cn)
            com.Parameters.AddWithValue("@norma", TI)
            ds.Load(com.ExecuteReader)
            ' The query orders by pem, so the bracket walk sees the rows in
            ' ascending pem order.
            For Each dr In ds.Rows
                ' imp is overwritten before it is read, so this assignment only matters if the
                ' loop ends without reaching the Else branch.
                imp = dr("pem")
                ' When PEM exceeds every row, the loop ends here on the last row, so the result is
                ' that row's Campo value with no increment added. An empty result set leaves 0.
                imp_incremento = dr(Campo)

                ' Rows with pem strictly below PEM are only accumulated. A PEM equal to a row's
                ' pem falls into that row's bracket.
                If PEM > dr("PEM") Then
                    imp_acum = dr(Campo)
                    PEM_ant = dr("pem")
                Else
                    If dr("MULTIPLICA") > 0 Then
                        ' The \ operator rounds both operands to Long before it divides, so only
                        ' whole MULTIPLICA steps count. A MULTIPLICA of zero or less skips the
                        ' increment and returns the row's own value.
                        imp = ((PEM - PEM_ant) \ dr("MULTIPLICA")) * imp_incremento
                        imp_incremento = imp_acum + imp + imp_incremento
                    End If
                    Exit For
                End If
            Next
            ds = Nothing
            com = Nothing

        Catch ex As Exception
            AlmacenarERROR("Incidencia-266", ex.Message, "fContratos - AcreditacionCFO", False)
        End Try
        CalcularDIP_ALAVA = imp_incremento
    End Function
    ''' <summary>
    ''' Returns the base fee of the norm from normas2017, plus size surcharges for tarifavisado. For
    ''' tarifaregistro it returns the bare value, and for any other Campo it returns 0. With no Try
    ''' block, database errors reach the caller. An empty Norma only shows a message box and returns
    ''' 0.
    ''' </summary>
    Public Function CalcularTarifa_LEON(ByVal Norma As String, ByVal PEM As Double, ByVal SUP As Double, ByVal VOL As Double, ByVal Campo As String) As Double
        Dim com As New SqlClient.SqlCommand
        Dim ds As New DataTable()
        Dim q As String
        Dim dr As DataRow
        Dim Tarifa As Double
        Dim imp As Double

        If Norma <> "" Then
            q = "Select * from normas2017  WHERE norma=@norma"
            com = New SqlClient.SqlCommand(q, cn)
            com.Parameters.AddWithValue("@norma", Norma)
            ds.Load(com.ExecuteReader)
            For Each dr In ds.Rows
                If Campo = "tarifavisado" Then
                    Tarifa = dr(Campo)
                    ' Each surcharge takes the part of the surface or volume above a threshold,
                    ' divides it by 500 and rounds it with CInt, which uses banker's rounding,
                    ' then multiplies by a fixed step. For N2207 with SUP 2300, 1300/500 = 2.6
                    ' rounds to 3, which adds 150.
                    If (Norma = "N2207" Or Norma = "N2208" Or Norma = "N2209") And SUP >= 1000 Then
                        ' SUP and VOL are reduced in place, so any later matching row in the same
                        ' loop starts from the reduced figure.
                        SUP = SUP - 1000
                        imp = CInt(SUP / 500) * 50
                        Tarifa = Tarifa + imp
                    End If
                    If Norma = "N2103" And SUP >= 1000 Then
                        SUP = SUP - 1000
                        imp = CInt(SUP / 500) * 50
                        Tarifa = Tarifa + imp
                    End If
                    If Norma = "N4003" And SUP >= 1000 Then
                        SUP = SUP - 1000
                        imp = CInt(SUP / 500) * 10
                        Tarifa = Tarifa + imp
                    End If
                    If Norma = "N4004" And SUP >= 1000 Then
                        SUP = SUP - 1000
                        imp = CInt(SUP / 500) * 5
                        Tarifa = Tarifa + imp
                    End If
                    ' N4007 and N4008 start counting at 500 instead of 1000. With SUP 1250,
                    ' 750/500 = 1.5 rounds to the even value 2, which adds 20.
                    If Norma = "N4007" And SUP >= 500 Then
                        SUP = SUP - 500
                        imp = CInt(SUP / 500) * 10
                        Tarifa = Tarifa + imp
                    End If
                    If Norma = "N4008" And SUP >= 500 Then
                        SUP = SUP - 500
                        imp = CInt(SUP / 500) * 5
                        Tarifa = Tarifa + imp
                    End If
                    ' N4009 is the only norm charged by volume, above 2000, in steps of 5.
                    If Norma = "N4009" And VOL >= 2000 Then
                        VOL = VOL - 2000
                        imp = CInt(VOL / 500) * 5
                        Tarifa = Tarifa + imp
                    End If
                Else
                    If Campo = "tarifaregistro" Then
                        Tarifa = dr(Campo)
                    End If
                End If
            Next
            ds = Nothing
            com = Nothing
        Else
            MsgBox("Se necesita una norma ")
        End If
        CalcularTarifa_LEON = Tarifa
    End Function
    ''' <summary>
    ''' Plain lookup of Campo for norm TI. It returns the value from the last matching row, or 0
    ''' when no row matches or an error is logged.
    ''' </summary>
    Public Function CalcularTarifa_TENERIFE(ByVal TI As String, ByVal Campo As String, ByVal aniotabla As String) As Double
        Dim com As New SqlClient.SqlCommand
        Dim ds As New DataTable()
        Dim q As String
        Dim dr As DataRow
        Dim imp As Double = 0

        Try
            q = "Select * from " & aniotabla & "  WHERE NORMA=@norma"
            com = New SqlClient.SqlCommand(q, cn)
            com.Parameters.AddWithValue("@norma", TI)
            ds.Load(com.ExecuteReader)
            For Each dr In ds.Rows
                imp = dr(Campo)
            Next
            ds = Nothing
            com = Nothing

        Catch ex As Exception
            AlmacenarERROR("Incidencia-266", ex.Message, "fContratos - AcreditacionCFO", False)
        End Try
        CalcularTarifa_TENERIFE = imp
    End Function
    ''' <summary>
    ''' Builds the norm key by appending a bracket digit chosen from PEM to the type code. Each
    ''' bracket includes its upper bound, so types 11, 13 and 16 with PEM exactly 9000 get digit 1.
    ''' Types outside 11 to 17 are looked up unchanged. For example, TI 11 with PEM 75000 becomes
    ''' 113.
    ''' </summary>
    Public Function CalcularTarifa_LaRioja(ByVal TI As String, ByVal PEM As Double, ByVal Campo As String, ByVal aniotabla As String) As Double
        Dim com As New SqlClient.SqlCommand
        Dim ds As New DataTable()
        Dim q As String
        Dim dr As DataRow
        Dim Tarifa As Double = 0
        Dim normaC As String

        Try

            normaC = TI
            If TI = "11" Then
                Select Case PEM
                    Case Is <= 9000
                        ' The &= operator turns the integer into its text digit, so the key stays
                        ' a string such as "111".
                        normaC &= 1
                    Case Is <= 60000
                        normaC &= 2
                    Case Is <= 150000
                        normaC &= 3
                    Case Is <= 300000
                        normaC &= 4
                    Case Else
                        normaC &= 5

                End Select
            End If
            If TI = "12" Then
                Select Case PEM
                    Case Is <= 60000
                        normaC &= 1
                    Case Is <= 150000
                        normaC &= 2
                    Case Else
                        normaC &= 3
                End Select
            End If
            If TI = "13" Or TI = "16" Then
                Select Case PEM
                    Case Is <= 9000
                        normaC &= 1
                    Case Is <= 60000
                        normaC &= 2
                    Case Is <= 150000
                        normaC &= 3
                    Case Else
                        normaC &= 4
                End Select
            End If
            If TI = "14" Then
                Select Case PEM
                    Case Is <= 100000
                        normaC &= 1
                    Case Is <= 300000
                        normaC &= 2
                    Case Is <= 600000
                        normaC &= 3
                    Case Is <= 1000000
                        normaC &= 4
                    Case Else
                        normaC &= 5
                End Select
            End If
            If TI = "15" Then
                Select Case PEM
                    Case Is <= 60000
                        normaC &= 1
                    Case Is <= 150000
                        normaC &= 2
                    Case Is <= 300000
                        normaC &= 3
                    Case Else
                        normaC &= 4
                End Select
            End If
            If TI = "17" Then
                Select Case PEM
                    Case Is <= 100000
                        normaC &= 1
                    Case Is <= 300000
                        normaC &= 2
                    Case Is <= 600000
                        normaC &= 3
                    Case Is <= 1000000
                        normaC &= 4
                    Case Else
                        normaC &= 5
                End Select
            End If

            q = "Select * from " & aniotabla & "  WHERE norma=@norma"
            com = New SqlClient.SqlCommand(q, cn)
            com.Parameters.AddWithValue("@norma", normaC)
            ds.Load(com.ExecuteReader)
            For Each dr In ds.Rows
                Tarifa = dr(Campo)
            Next
            ds = Nothing
            com = Nothing

        Catch ex As Exception
            AlmacenarERROR("Incidencia-266", ex.Message, "fContratos - AcreditacionCFO", False)
        End Try
        CalcularTarifa_LaRioja = Tarifa
    End Function
    ''' <summary>
    ''' Computes three independent two-digit bracket codes from PEM on every call. The type code
    ''' then decides which code is appended to make the norm key. Types 11, 14, 16 and 17 use T_agr;
    ''' 12 and 15 use T_urlo; 01, 03, 04 and 05 use T_pav. Any other TI is looked up unchanged.
    ''' </summary>
    Public Function CalcularTarifa_CORDOBA(ByVal TI As String, ByVal PEM As Double, ByVal Campo As String, ByVal aniotabla As String, Optional ByVal Tobra As String = "") As Double
        Dim com As New SqlClient.SqlCommand
        Dim ds As New DataTable()
        Dim q As String
        Dim dr As DataRow
        Dim tarif, T_agr, T_urlo, T_pav As String
        Dim Tarifa As Double = 0

        Try

            ' The three scales share their first five limits but diverge above 200000. For
            ' example, PEM 300000 gives 06 on all three, while PEM 350000 gives 07 on the agr
            ' scale and 06 on the other two.
            Select Case PEM
                Case Is <= 25000
                    T_agr = "01"
                Case Is <= 50000
                    T_agr = "02"
                Case Is <= 75000
                    T_agr = "03"
                Case Is <= 100000
                    T_agr = "04"
                Case Is <= 200000
                    T_agr = "05"
                Case Is <= 300000
                    T_agr = "06"
                Case Is <= 400000
                    T_agr = "07"
                Case Is <= 600000
                    T_agr = "08"
                Case Is <= 800000
                    T_agr = "09"
                Case Is <= 1000000
                    T_agr = "10"
                Case Is <= 1500000
                    T_agr = "11"
                Case Is <= 2000000
                    T_agr = "12"
                Case Is <= 2500000
                    T_agr = "13"
                Case Else
                    T_agr = "14"
            End Select

            Select Case PEM
                Case Is <= 25000
                    T_urlo = "01"
                Case Is <= 50000
                    T_urlo = "02"
                Case Is <= 75000
                    T_urlo = "03"
                Case Is <= 100000
                    T_urlo = "04"
                Case Is <= 200000
                    T_urlo = "05"
                Case Is <= 400000
                    T_urlo = "06"
                Case Is <= 600000
                    T_urlo = "07"
                Case Is <= 1000000
                    T_urlo = "08"
                Case Else
                    T_urlo = "09"
            End Select


            Select Case PEM
                Case Is <= 25000
                    T_pav = "01"
                Case Is <= 50000
                    T_pav = "02"
                Case Is <= 75000
                    T_pav = "03"
                Case Is <= 100000
                    T_pav = "04"
                Case Is <= 200000
                    T_pav = "05"
                Case Is <= 400000
                    T_pav = "06"
                Case Is <= 600000
                    T_pav = "07"
                Case Is <= 1000000
                    T_pav = "08"
                Case Is <= 2500000
                    T_pav = "09"
                Case Else
                    T_pav = "10"
            End Select

            tarif = TI
            Select Case TI
                Case "13"
                    ' For type 13, work types 61, 62 and 63 map to fixed keys that ignore PEM. Any
                    ' other Tobra, including the default empty string, falls back to the agr
                    ' bracket.
                    Select Case Tobra
                        Case "61"
                            tarif = "1361"
                        Case "62"
                            tarif = "1362"
                        Case "63"
                            tarif = "1363"
                        Case Else
                            tarif = TI & T_agr
                    End Select


                Case "11", "13", "14", "16", "17"
                    tarif = TI & T_agr
                Case "12", "15"
                    ' For example, TI 12 with PEM 300000 gives T_urlo 06 and key 1206.
                    tarif = TI & T_urlo
                Case "01", "03", "04", "05"
                    tarif = TI & T_pav
            End Select

            q = "Select * from " & aniotabla & "  WHERE norma=@norma"
            com = New SqlClient.SqlCommand(q, cn)
            com.Parameters.AddWithValue("@norma", tarif)
            ds.Load(com.ExecuteReader)
            For Each dr In ds.Rows
                Tarifa = dr(Campo)
            Next
            ds = Nothing
            com = Nothing

        Catch ex As Exception
            AlmacenarERROR("Incidencia-266", ex.Message, "fContratos - AcreditacionCFO", False)
        End Try
        CalcularTarifa_CORDOBA = Tarifa
    End Function


    ''' <summary>
    ''' Reads the base fee of the norm and adds a surcharge for large surfaces. The result is 0 when
    ''' no row matches.
    ''' </summary>
    Public Function CalcularTarifa_IBIZA(ByVal TI As String, ByVal SUP As Double, ByVal Campo As String, ByVal aniotabla As String, ByVal Visado_Digital As Boolean) As Double
        Dim com As New SqlClient.SqlCommand
        Dim ds As New DataTable()
        Dim q As String
        Dim dr As DataRow
        Dim Tarifa As Double = 0
        Dim imp_inc As Double = 0
        Dim Imp_prov As Double = 0
        Dim imp_total As Double = 0

        Try
            q = "Select * from " & aniotabla & "  WHERE norma=@norma"
            com = New SqlClient.SqlCommand(q, cn)
            com.Parameters.AddWithValue("@norma", TI)
            ds.Load(com.ExecuteReader)
            For Each dr In ds.Rows
                Tarifa = dr(Campo)
                ' Only type 78 has a separate paper price. The column read is Campo with _PAPEL
                ' appended, so the table must have that column for the non-digital case.
                If Visado_Digital = False Then
                    Select Case TI
                        Case "78"
                            Tarifa = dr(Campo & "_PAPEL")
                        Case Else
                    End Select
                End If

                If SUP > 5000 Then
                    Select Case TI
                        Case "11", "12", "13", "14", "15", "17", "16", "41", "01", "02", "04", "05"
                            ' Surfaces above 5000 pay 90 for each rounded 5000 beyond the first.
                            ' CInt uses banker's rounding, so SUP 7500 gives 2500/5000 = 0.5,
                            ' which rounds to 0 and adds nothing, while SUP 13000 gives 1.6, which
                            ' rounds to 2 and adds 180.
                            Imp_prov = SUP - 5000
                            imp_inc = Math.Abs(CInt(Imp_prov / 5000) * 90)

                    End Select
                End If
                ' imp_inc is never reset between rows, so a surcharge computed on one row stays in
                ' the total of later rows.
                imp_total = Tarifa + imp_inc
            Next
            ds = Nothing
            com = Nothing

        Catch ex As Exception
            AlmacenarERROR("Incidencia-266", ex.Message, "fContratos - AcreditacionCFO", False)
        End Try
        CalcularTarifa_IBIZA = imp_total
    End Function

End Module

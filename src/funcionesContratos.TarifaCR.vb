' Looks up the fee ("tarifa") stored for a norm code and checks that the code's last two
' characters match the band that the given surface, volume or budget falls into. The single
' function queries a norms table through the shared connection cn, which must already be open for
' ExecuteReader to run. It reads the tarifa of each matching row and tests a measure against fixed
' thresholds for each norm group. A mismatch only raises a warning box and never changes the
' returned value.
Partial Module funcionesContratos

    ''' <summary>
    ''' Returns the tarifa of the last row read, or 0 when no row matches Norma; only the measure
    ''' that belongs to the row's norm group is examined.
    ''' </summary>
    Public Function DevolverTarifa_CR_v2(ByVal Norma As String, ByVal vPresupuesto As Double, ByVal vSuperficie As Double,
                                         ByVal vVolumen As Double, Optional ByVal Tabla As String = "") As Double
        Dim tabla_ As New DataTable
        Dim cmd As SqlClient.SqlCommand
        Dim consulta, mensaje As String
        consulta = "" : mensaje = ""
        Dim vTarifa As Double = 0

        ' An empty Tabla falls back to "Normas" plus the year of G_FechaServidor_S, so a server
        ' year Y reads table NormasY.
        If Tabla = "" Then
            Tabla = "Normas" + Year(G_FechaServidor_S).ToString
        End If

        ' Table names cannot be bound as SQL parameters, so Tabla is joined into the text while
        ' Norma goes through @Norma.
        consulta = "Select * From " + Tabla + " Where Norma=@Norma"
        cmd = New SqlClient.SqlCommand(consulta, cn)
        cmd.Parameters.AddWithValue("@Norma", Norma)
        tabla_ = New DataTable
        tabla_.Load(cmd.ExecuteReader)
        tabla_.TableName = "TABLALECTURA1"

        Dim mError As String = ""
        ' Every row overwrites vTarifa and may set mError, so with duplicate rows the last one
        ' decides both.
        For Each fila As DataRow In tabla_.Rows
            vTarifa = fila("tarifa")

            ' The group is chosen from the row's stored norma, but each band check tests the
            ' suffix of the Norma argument.
            Select Case fila("norma")
                Case "N3301", "N3302", "N3303", "N3304", "N3401", "N3402", "N3403", "N3404",
                    "N4101", "N4102", "N4103", "N4104", "N4201", "N4202", "N4203", "N4204", "N6001", "N6002", "N6003",
                    "N6004", "N7101", "N7102", "N7103", "N7104", "N7201", "N7202", "N7203", "N7204", "A03301", "A03302",
                    "A03303", "A03304", "A03401", "A03402", "A03403", "A03404", "A04101", "A04102", "A04103", "A04104",
                    "A04201", "A04202", "A04203", "A04204", "A04301", "A04302", "A04303", "A04304", "A06001", "A06002",
                    "A06003", "A06004", "A07101", "A07102", "A07103", "A07104", "A07201", "A07202", "A07203", "A07204",
                    "A07301", "A07302", "A07303", "A07304"
                    ' Surface bands: above 2000 needs "04", 501 to 2000 "03", 201 to 500 "02", 0
                    ' to 200 "01". For example, 750 takes the 501 branch, so "N3302" sets the
                    ' message. A fractional value such as 500.5 falls into the "02" band, and a
                    ' negative one matches no branch and raises nothing.
                    Dim vSup As Double = vSuperficie
                    If vSup > 2000 Then
                        If Microsoft.VisualBasic.Right(Norma, 2) <> "04" Then mError = " Superficie o Norma mal seleccionadas."
                    ElseIf vSup >= 501 Then
                        If Microsoft.VisualBasic.Right(Norma, 2) <> "03" Then mError = " Superficie o Norma mal seleccionadas."
                    ElseIf vSup >= 201 Then
                        If Microsoft.VisualBasic.Right(Norma, 2) <> "02" Then mError = " Superficie o Norma mal seleccionadas."
                    ElseIf vSup >= 0 Then
                        If Microsoft.VisualBasic.Right(Norma, 2) <> "01" Then mError = " Superficie o Norma mal seleccionadas."
                    End If

                ' Same surface thresholds, with suffixes "11" to "14" in place of "01" to "04".
                Case "A04311", "A04312", "A04313", "A04314", "A07311", "A07312", "A07313", "A07314"
                    Dim vSup As Double = vSuperficie
                    If vSup > 2000 Then
                        If Microsoft.VisualBasic.Right(Norma, 2) <> "14" Then mError = " Superficie o Norma mal seleccionadas."
                    ElseIf vSup >= 501 Then
                        If Microsoft.VisualBasic.Right(Norma, 2) <> "13" Then mError = " Superficie o Norma mal seleccionadas."
                    ElseIf vSup >= 201 Then
                        If Microsoft.VisualBasic.Right(Norma, 2) <> "12" Then mError = " Superficie o Norma mal seleccionadas."
                    ElseIf vSup >= 0 Then
                        If Microsoft.VisualBasic.Right(Norma, 2) <> "11" Then mError = " Superficie o Norma mal seleccionadas."
                    End If

                ' Volume bands: above 6000 needs "04", 1501 to 6000 "03", 601 to 1500 "02", 0 to
                ' 600 "01".
                Case "N5101", "N5102", "N5103", "N5104", "N5201", "N5202", "N5203", "N5204", "A05101", "A05102", "A05103", "A05104",
                    "A05201", "A05202", "A05203", "A05204", "A05301", "A05302", "A05303", "A05304"
                    Dim vVol As Double = vVolumen
                    If vVol > 6000 Then
                        If Microsoft.VisualBasic.Right(Norma, 2) <> "04" Then mError = " Volumen o Norma mal seleccionadas."
                    ElseIf vVol >= 1501 Then
                        If Microsoft.VisualBasic.Right(Norma, 2) <> "03" Then mError = " Volumen o Norma mal seleccionadas."
                    ElseIf vVol >= 601 Then
                        If Microsoft.VisualBasic.Right(Norma, 2) <> "02" Then mError = " Volumen o Norma mal seleccionadas."
                    ElseIf vVol >= 0 Then
                        If Microsoft.VisualBasic.Right(Norma, 2) <> "01" Then mError = " Volumen o Norma mal seleccionadas."
                    End If

                ' Same volume thresholds, with suffixes "11" to "14".
                Case "A05311", "A05312", "A05313", "A05314"
                    Dim vVol As Double = vVolumen
                    If vVol > 6000 Then
                        If Microsoft.VisualBasic.Right(Norma, 2) <> "14" Then mError = " Volumen o Norma mal seleccionadas."
                    ElseIf vVol >= 1501 Then
                        If Microsoft.VisualBasic.Right(Norma, 2) <> "13" Then mError = " Volumen o Norma mal seleccionadas."
                    ElseIf vVol >= 601 Then
                        If Microsoft.VisualBasic.Right(Norma, 2) <> "12" Then mError = " Volumen o Norma mal seleccionadas."
                    ElseIf vVol >= 0 Then
                        If Microsoft.VisualBasic.Right(Norma, 2) <> "11" Then mError = " Volumen o Norma mal seleccionadas."
                    End If

                ' Budget bands: above 500000 needs "04", 100000 to 500000 "03", 50000 up to 100000
                ' "02", 0 up to 50000 "01". For example, 75000 requires "02".
                Case "A09101", "A09102", "A09103", "A09104", "A09201", "A09202", "A09203", "A09204"
                    Dim vPres As Double = vPresupuesto
                    If vPres > 500000 Then
                        If Microsoft.VisualBasic.Right(Norma, 2) <> "04" Then mError = " Presupuesto o Norma mal seleccionadas."
                    ElseIf vPres >= 100000 Then
                        If Microsoft.VisualBasic.Right(Norma, 2) <> "03" Then mError = " Presupuesto o Norma mal seleccionadas."
                    ElseIf vPres >= 50000 Then
                        If Microsoft.VisualBasic.Right(Norma, 2) <> "02" Then mError = " Presupuesto o Norma mal seleccionadas."
                    ElseIf vPres >= 0 Then
                        If Microsoft.VisualBasic.Right(Norma, 2) <> "01" Then mError = " Presupuesto o Norma mal seleccionadas."
                    End If
            End Select
        Next
        cmd = Nothing
        tabla_ = Nothing
        ' The mismatch is shown only to the user; the caller still receives the tarifa and cannot
        ' detect the warning from the return value.
        If mError <> "" Then
            MsgBox("Atención, " & mError, MsgBoxStyle.Exclamation, "GESCOAAT")
        End If

        ' Norms outside every Case skip validation and return their tarifa unchanged.
        Return vTarifa
    End Function

End Module

' Works out the fee for a contract form in three regional variants. Each variant reads the
' intervention type, work type, surface area and budget from the form, builds a lookup key, and
' reads a rate from a SQL table through the shared connection `cn`. Albacete and Cáceres return
' the rate to the caller. Burgos computes a banded amount through `CalcularCoeficiente_BU` and
' writes the result straight back into the form's fee fields and labels. Every variant catches its
' own exceptions and logs them through `AlmacenarERROR` instead of rethrowing.
Imports System.Data.SqlClient

Partial Module cont_funciones
    ''' <summary>
    ''' Returns the Albacete rate for the key built from the intervention code and the surface band.
    ''' It returns 0 when a check shows a message or when an exception is logged. The caller
    ''' supplies the rate table name, which is placed directly into the SQL text.
    ''' </summary>
    Function CALCULAR_TARIFA_ALBACETE_2017(vFormContrato As fCONTRATOS, TablaNormas As String) As Double
        Dim vSql As String
        Dim bd As New SqlCommand
        Dim RegistroBD As New DataTable

        Dim vTarifa As Double
        Dim vTipoIntervencion As String
        Dim vTipoObra As String
        Dim vSuperficie As Double = 0
        Dim vTipoIntervencion2 As String

        Dim vTarifaOtros As Double

        Dim vMaterial As String
        Dim vNorma As String
        Dim vNumIntervencion As Integer

        vTarifa = 0
        vTarifaOtros = 0

        Try
            vTipoIntervencion = ""
            vTipoObra = ""
            vMaterial = ""
            vNorma = ""


            ' The checked option picks the column to read. Visado uses "tarifavisado". Registro
            ' skips the table entirely and returns the global `G_REDAP`, before the intervention
            ' code is even checked.
            If vFormContrato.Cctp.Checked = True Then
                vNorma = "tarifavisado"
            ElseIf vFormContrato.cchkRedap.Checked = True Then
                vNorma = "tarifaregistro"
                Return G_REDAP
            End If


            vTipoIntervencion = vFormContrato.L_TipoIntervencion
            vTipoObra = vFormContrato.L_TipoOBRA
            ' Non-numeric or empty surface text leaves the surface at 0, which falls into the
            ' lowest band of every split below.
            If IsNumeric(vFormContrato.SUPERFICIE.Text) = True Then vSuperficie = CDbl(vFormContrato.SUPERFICIE.Text)


            If vTipoIntervencion <> "" Then
            Else
                MsgBox("Revisar en Estadística el Tipo Intervención ", MsgBoxStyle.Exclamation)
                ' `Exit Function` here returns the Double default of 0.
                Exit Function
            End If

            If vNorma = "" Then
                MsgBox("Revisar si el contrato tiene activado Registro o Visado", MsgBoxStyle.Exclamation)
                Exit Function
            End If

            ' The key starts as the raw intervention code. Codes without a case below, such as
            ' "13", are looked up unchanged.
            vTipoIntervencion2 = vTipoIntervencion
            ' `CInt` throws on a non-numeric code. The exception is caught and logged, and the
            ' function returns 0.
            vNumIntervencion = CInt(vTipoIntervencion)

            If vTipoIntervencion = "14" Or vTipoIntervencion = "17" Or vTipoIntervencion = "03" Or vTipoIntervencion = "04" Or vTipoIntervencion = "05" Or vTipoIntervencion = "41" Or vTipoIntervencion = "11" Or vTipoIntervencion = "12" Or vTipoIntervencion = "15" Or vTipoIntervencion = "13" Or vTipoIntervencion = "16 " Then

                Select Case vTipoIntervencion
                    Case "13", "16"

                    Case "14"
                        ' Bands are half-open on the left and closed on the right. For example,
                        ' 1500 m² gives "143" and exactly 1000 m² gives "142".
                        If vSuperficie <= 200 Then vTipoIntervencion2 = "141"
                        If vSuperficie > 200 And vSuperficie <= 1000 Then vTipoIntervencion2 = "142"
                        If vSuperficie > 1000 And vSuperficie <= 4000 Then vTipoIntervencion2 = "143"
                        If vSuperficie > 4000 And vSuperficie <= 10000 Then vTipoIntervencion2 = "144"
                        If vSuperficie > 10000 Then vTipoIntervencion2 = "145"
                    Case "17"
                        If vSuperficie <= 200 Then vTipoIntervencion2 = "171"
                        If vSuperficie > 200 And vSuperficie <= 1000 Then vTipoIntervencion2 = "172"
                        If vSuperficie > 1000 And vSuperficie <= 2000 Then vTipoIntervencion2 = "173"
                        If vSuperficie > 2000 And vSuperficie <= 4000 Then vTipoIntervencion2 = "174"
                        If vSuperficie > 4000 And vSuperficie <= 10000 Then vTipoIntervencion2 = "175"
                        If vSuperficie > 10000 Then vTipoIntervencion2 = "176"
                    Case "03"
                        ' Codes 03, 04 and 05 split only at 1000 m²: at or below gives suffix "1",
                        ' above gives suffix "2".
                        If vSuperficie <= 1000 Then vTipoIntervencion2 = "031" Else vTipoIntervencion2 = "032"
                    Case "04"
                        If vSuperficie <= 1000 Then vTipoIntervencion2 = "041" Else vTipoIntervencion2 = "042"
                    Case "05"
                        If vSuperficie <= 1000 Then vTipoIntervencion2 = "051" Else vTipoIntervencion2 = "052"
                    Case "41"
                        If vSuperficie <= 50 Then vTipoIntervencion2 = "411"
                        If vSuperficie > 50 And vSuperficie <= 200 Then vTipoIntervencion2 = "412"
                        If vSuperficie > 200 And vSuperficie <= 1000 Then vTipoIntervencion2 = "413"
                        If vSuperficie > 1000 Then vTipoIntervencion2 = "414"
                    Case "11", "12", "15"

                        ' Ordinary work types get a six-band surface suffix. For example, code
                        ' "11" with 150 m² gives "113".
                        If vTipoObra <> "91" And vTipoObra <> "92" And vTipoObra <> "93" And vTipoObra <> "82" And vTipoObra <> "83" And vTipoObra <> "51" And vTipoObra <> "52" And vTipoObra <> "53" And vTipoObra <> "54" And vTipoObra <> "71" And vTipoObra <> "72" And vTipoObra <> "73" And vTipoObra <> "74" And vTipoObra <> "75" And vTipoObra <> "76" And vTipoObra <> "81" And vTipoObra <> "84" Then
                            If vSuperficie <= 50 Then vTipoIntervencion2 = vTipoIntervencion & "1"
                            If vSuperficie > 50 And vSuperficie <= 100 Then vTipoIntervencion2 = vTipoIntervencion & "2"
                            If vSuperficie > 100 And vSuperficie <= 200 Then vTipoIntervencion2 = vTipoIntervencion & "3"
                            If vSuperficie > 200 And vSuperficie <= 500 Then vTipoIntervencion2 = vTipoIntervencion & "4"
                            If vSuperficie > 500 And vSuperficie <= 1000 Then vTipoIntervencion2 = vTipoIntervencion & "5"
                            If vSuperficie > 1000 Then vTipoIntervencion2 = vTipoIntervencion & "6"
                        End If

                        ' Work types 91–93 use their own four bands with a two-digit suffix. For
                        ' example, "11" with 2000 m² gives "1193".
                        If vTipoObra = "91" Or vTipoObra = "92" Or vTipoObra = "93" Then
                            If vSuperficie <= 500 Then vTipoIntervencion2 = vTipoIntervencion & "91"
                            If vSuperficie > 500 And vSuperficie <= 1000 Then vTipoIntervencion2 = vTipoIntervencion & "92"
                            If vSuperficie > 1000 And vSuperficie <= 3000 Then vTipoIntervencion2 = vTipoIntervencion & "93"
                            If vSuperficie > 3000 Then vTipoIntervencion2 = vTipoIntervencion & "94"
                        End If

                        ' These work types ignore surface and append the work type itself. For
                        ' example, code "12" with work type "71" gives "1271".
                        If vTipoObra = "82" Or vTipoObra = "83" Or vTipoObra = "51" Or vTipoObra = "52" Or vTipoObra = "53" Or vTipoObra = "54" Or vTipoObra = "71" Or vTipoObra = "72" Or vTipoObra = "73" Or vTipoObra = "74" Or vTipoObra = "75" Or vTipoObra = "76" Or vTipoObra = "81" Or vTipoObra = "84" Then
                            vTipoIntervencion2 = vTipoIntervencion & vTipoObra
                        End If
                End Select

            End If

            vSql = "select * from " & TablaNormas & " where norma=@norma"

            bd = New SqlCommand(vSql, cn)
            bd.Parameters.AddWithValue("@norma", vTipoIntervencion2)
            RegistroBD.Load(bd.ExecuteReader)

            ' If several rows share the key, the last non-null value wins. With no row at all, the
            ' rate stays 0.
            For Each row As DataRow In RegistroBD.Rows

                If IsDBNull(row(vNorma)) = False Then vTarifa = CDbl(row(vNorma))

            Next

            RegistroBD = Nothing
            bd = Nothing

        Catch ex As Exception
            AlmacenarERROR("Incidencia-318", ex.Message, "CALCULAR_TARIFA_AB_2017", False)
        End Try

        Return vTarifa

    End Function

    ''' <summary>
    ''' Returns the Cáceres rate from a per-year "Normas" table. The column depends on whether the
    ''' contract is digital and whether Visado or Registro is checked. The key is the intervention
    ''' code, with a budget band added for codes 11–17.
    ''' </summary>
    Public Function CALCULAR_TARIFA_CACERES(vFormContrato As fCONTRATOS) As Double
        Dim vSql As String
        Dim bd As New SqlCommand
        Dim RegistroBD As New DataTable

        Dim vTipoIntervencion As String
        Dim vTipoObra As String
        Dim vTarifa As Double = 0

        Dim vSuperficie As String
        Dim vPresupuesto As String

        Dim vTramo As String
        Dim vColumna As String
        Dim vTabla As String

        Dim vNorma As String
        Dim vNumIntervencion As Integer
        Dim vImporte As Double

        Try
            vTipoIntervencion = ""
            vTipoObra = ""
            vSuperficie = 0
            vPresupuesto = 0
            vTramo = ""
            vColumna = ""

            vTipoIntervencion = vFormContrato.L_TipoIntervencion
            vTipoObra = vFormContrato.L_TipoOBRA
            ' Surface is read here but never used in the key. Budget stays 0 unless the text is
            ' numeric.
            If IsNumeric(vFormContrato.SUPERFICIE.Text) = True Then vSuperficie = vFormContrato.SUPERFICIE.Text
            If IsNumeric(vFormContrato.PRESUPUESTO.Text) = True Then vPresupuesto = vFormContrato.PRESUPUESTO.Text


            If vTipoIntervencion <> "" Then
            Else
                MsgBox("Revisar en Estadística el Tipo Intervención ", MsgBoxStyle.Exclamation)
                Exit Function
            End If

            ' Visado is checked before Registro, so if both options are ticked the Visado column
            ' is used.
            If vFormContrato.EsDigital = True Then
                If vFormContrato.Cctp.Checked = True Then
                    vColumna = "VisadoElectronico"
                ElseIf vFormContrato.cchkRedap.Checked = True Then
                    vColumna = "RedapElectronico"
                End If
            Else
                If vFormContrato.Cctp.Checked = True Then
                    vColumna = "VisadoPapel"
                ElseIf vFormContrato.cchkRedap.Checked = True Then
                    vColumna = "RedapPapel"
                End If
            End If


            If vColumna = "" Then
                MsgBox("Revisar si el contrato tiene activado Registro o Visado", MsgBoxStyle.Exclamation)
                Exit Function
            End If


            ' ----------------- Control Presupuesto -----------------
            vNorma = vTipoIntervencion
            vNumIntervencion = CInt(vTipoIntervencion)
            vImporte = CDbl(vPresupuesto)
            ' Budget bands: up to 100000 is band 1, up to 300000 is band 2, and anything above is
            ' band 3. For example, code "12" with a budget of 250000 gives key "122".
            Select Case vImporte
                Case Is <= 100000
                    vTramo = 1
                Case Is <= 300000
                    vTramo = 2
                Case Else
                    vTramo = 3
            End Select
            If vNumIntervencion >= 11 And vNumIntervencion <= 17 Then vNorma &= vTramo
            ' ----------------- Control Presupuesto -----------------
            vTabla = "Normas2016"
            ' The table name follows the server date's year, for example "Normas2018". For years
            ' up to 2015 it falls back to "Normas2016".
            If Year(G_FechaServidor_S) > 2015 Then vTabla = "Normas" & Year(G_FechaServidor_S)

            vSql = "select * from " & vTabla & " where norma=@norma"


            bd = New SqlCommand(vSql, cn)
            bd.Parameters.AddWithValue("@norma", vNorma)
            RegistroBD.Load(bd.ExecuteReader)

            ' When several rows match, the last non-null value in the chosen column is kept.
            For Each row As DataRow In RegistroBD.Rows
                If IsDBNull(row(vColumna)) = False Then vTarifa = CDbl(row(vColumna))
            Next

            RegistroBD = Nothing
            bd = Nothing

        Catch ex As Exception
            AlmacenarERROR("Incidencia-227", ex.Message, "CALCULAR_TARIFA_CACERES", False)
        End Try

        Return vTarifa

    End Function

    ''' <summary>
    ''' Works out the Burgos registry fee and writes it, along with any visado amount, into the
    ''' form. The catch sits before the form updates, so the labels are still refreshed after a
    ''' logged error, showing whatever fee had been reached.
    ''' </summary>
    Public Sub CALCULAR_TARIFA_BURGOS(vFormContrato As fCONTRATOS)
        Dim vSql As String
        Dim bd As New SqlCommand
        Dim RegistroBD As New DataTable
        Dim vTipoTarifa As String

        Dim i As Double
        Dim vCoeficiente As Double = 0
        Dim vMinimo As Double = 0
        Dim vTarifa As Double

        Dim vTipoIntervencion As String
        Dim vTipoObra As String
        Dim vSuperficie As Double = 0
        Dim vPresupuesto As Double = 0
        Dim vIP_SS As String
        Dim vIP_PV As String
        Dim vSS_PV As String
        Dim vTipoObra_Mayorada As Double
        Dim vCoeficiente_Mayorado As Double
        Dim vCoeficiente_Minimo As Double = 0
        Dim vCoeficiente_Presupuesto As Double = 0
        Dim vPresupuestoObra As Double = 0
        Dim vTarifaVisado As Double = 0


        Dim vResput As String
        Dim dblCIP As Double

        Dim vTipoTarifa_TO As String
        Dim vCoeficiente_TO As Double
        Dim vMinimo_TO As Double = 0


        Try

            vTipoIntervencion = ""
            vTipoObra = ""
            vSuperficie = 0
            vPresupuesto = 0

            vTipoIntervencion = vFormContrato.L_TipoIntervencion
            vTipoObra = vFormContrato.L_TipoOBRA
            If IsNumeric(vFormContrato.SUPERFICIE.Text) = True Then vSuperficie = CDbl(vFormContrato.SUPERFICIE.Text)
            If IsNumeric(vFormContrato.PRESUPUESTO.Text) = True Then vPresupuesto = CDbl(vFormContrato.PRESUPUESTO.Text)

            If vTipoIntervencion <> "" Then
            Else
                MsgBox("Revisar en Estadística el Tipo Intervención y el Tipo de Obra", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' Every row for the intervention code is read. The generic values come from whichever
            ' row is last, and the values from a row whose TO column equals the work type override
            ' them.
            vSql = "SELECT * FROM BU_CuadroTarifas where [IP]=@ip"

            bd = New SqlCommand(vSql, cn)
            bd.Parameters.AddWithValue("@ip", vTipoIntervencion)
            RegistroBD.Load(bd.ExecuteReader)

            For Each row As DataRow In RegistroBD.Rows
                If Not IsDBNull(row("Tabla")) Then vTipoTarifa = CStr(row("Tabla"))
                If Not IsDBNull(row("Tarifa")) Then vCoeficiente = CDbl(row("Tarifa"))
                If Not IsDBNull(row("Minimo")) Then vMinimo = CDbl(row("Minimo"))
                If Not IsDBNull(row("Visado")) Then vTarifaVisado = CDbl(row("Visado"))

                ' Work types that are empty, "0" or "00" never pick a specific row, so the generic
                ' values are used.
                If vTipoObra <> "" And vTipoObra <> "0" And vTipoObra <> "00" Then
                    If Not IsDBNull(row("TO")) AndAlso vTipoObra = row("TO") Then
                        If Not IsDBNull(row("Tabla")) Then vTipoTarifa_TO = CStr(row("Tabla"))
                        If Not IsDBNull(row("Tarifa")) Then vCoeficiente_TO = CDbl(row("Tarifa"))
                        If Not IsDBNull(row("Minimo")) Then vMinimo_TO = CDbl(row("Minimo"))
                    End If
                Else
                    If Not IsDBNull(row("TO")) Then

                    End If
                End If
            Next

            RegistroBD = Nothing
            bd = Nothing

            ' When no row matched the work type, the generic table, coefficient and minimum are
            ' used instead.
            If vTipoTarifa_TO = "" Then
                vTipoTarifa_TO = vTipoTarifa
                vCoeficiente_TO = vCoeficiente
                vMinimo_TO = vMinimo
            End If

            ' The minimum is scaled by the same college coefficient as the fee, so the two are
            ' compared on the same scale below.
            vMinimo_TO = vMinimo_TO * G_CoeficientePresupuestoColegial

            ' The table's own Tarifa value is kept here before the band lookup replaces the
            ' coefficient. Types M3–M5 multiply by this kept value as an activity factor.
            vCoeficiente_Mayorado = vCoeficiente_TO

            Select Case vTipoTarifa_TO

                Case "BU_TARIFAM1"
                    ' PBU Variación tarifa M1 según superficie, por tramos.
                    vCoeficiente_TO = CalcularCoeficiente_BU(vTipoTarifa_TO, vSuperficie)
                    vTarifa = vSuperficie * vCoeficiente_TO * G_CoeficientePresupuestoColegial

                Case "BU_TARIFAM2"
                    ' PBU Variación tarifa M1 según valor costo de ejecución, por tramos.
                    vCoeficiente_TO = CalcularCoeficiente_BU(vTipoTarifa_TO, vPresupuesto)
                    ' M2 coefficients are percentages of the budget. For example, a budget of
                    ' 200000 with coefficient 0.5 and a college coefficient of 1 gives 1000.
                    vTarifa = vPresupuesto * vCoeficiente_TO * G_CoeficientePresupuestoColegial / 100

                Case "BU_TARIFAM3"
                    ' PBU M2 implantaciones: x m² con variación según tipo de actividad (74, 75, 76, 77,78)
                    vCoeficiente_TO = CalcularCoeficiente_BU(vTipoTarifa_TO, vSuperficie)
                    vTarifa = vSuperficie * vCoeficiente_TO * G_CoeficientePresupuestoColegial * vCoeficiente_Mayorado

                Case "BU_TARIFAM4"
                    ' PBU M2 bis: expresada en porcentaje (%) sobre el valor costo de ejecución con variación según tipo de actividad (74, 75, 76, 77,78)
                    vCoeficiente_TO = CalcularCoeficiente_BU(vTipoTarifa_TO, vPresupuesto)
                    vTarifa = vPresupuesto * vCoeficiente_TO * G_CoeficientePresupuestoColegial * vCoeficiente_Mayorado / 100


                Case "BU_TARIFAM5"
                    vCoeficiente_TO = CalcularCoeficiente_BU(vTipoTarifa_TO, vPresupuesto)
                    vTarifa = vPresupuesto * vCoeficiente_TO * G_CoeficientePresupuestoColegial * vCoeficiente_Mayorado / 100

                Case "BU_TARIFAM6"
                    ' M6 and M7 use the table's Tarifa directly as a per-m² rate, with no band
                    ' lookup.
                    vTarifa = vSuperficie * vCoeficiente_TO * G_CoeficientePresupuestoColegial

                Case "BU_TARIFAM7"
                    vTarifa = vSuperficie * vCoeficiente_TO * G_CoeficientePresupuestoColegial

                Case "BU_TARIFAM8"
                    ' PBU M3: Adaptación de local de viviendas a escuela infantil.
                    vResput = InputBox("¿Cual es el CIP de la D.E.O.?", "galvaTor", 1)
                    If IsNumeric(vResput) Then
                        dblCIP = CDbl(vResput)
                        vTarifa = vCoeficiente_TO * dblCIP * G_CoeficientePresupuestoColegial
                    End If

                Case "BU_TARIFAM9"
                    ' M9 is a flat amount: the coefficient scaled by the college coefficient.
                    vTarifa = vCoeficiente_TO * G_CoeficientePresupuestoColegial

            End Select

            ' An unknown table type leaves the fee at 0, so the minimum is charged.
            If vTarifa < vMinimo_TO Then vTarifa = vMinimo_TO

        Catch ex As Exception
            AlmacenarERROR("Incidencia-191-7", ex.Message, "CALCULAR_TARIFA_BURGOS", False)
        End Try

        vFormContrato.L_TARIFA1 = vTarifa
        vFormContrato.L_TARIFA2 = 0

        ' The visado amount from the table is added only when Visado is checked. Otherwise the
        ' second fee stays 0.
        If vFormContrato.Cctp.Checked = True Then vFormContrato.L_TARIFA2 = vTarifaVisado

        ' The total shown is the registry fee plus visado, formatted with thousands separators and
        ' two decimals.
        vFormContrato.Norma.Text = Format((vFormContrato.L_TARIFA1 + vFormContrato.L_TARIFA2), "##,##0.00")

        vFormContrato.lblTarifas1.Text = "Registro: " & Format(vFormContrato.L_TARIFA1, "##,##0.00") & " €"
        vFormContrato.lblTarifas1.Visible = True

        vFormContrato.lblTarifas2.Text = "Visado: " & Format(vFormContrato.L_TARIFA2, "##,##0.00") & " €"
        vFormContrato.lblTarifas2.Visible = True



    End Sub

    ''' <summary>
    ''' Returns the coefficient "m" from the first row of `vTabla` whose "dato" threshold lies
    ''' strictly below `vDato`, or the row with threshold 0 when no other value applies. Errors are
    ''' logged under the Burgos function's name.
    ''' </summary>
    Private Function CalcularCoeficiente_BU(vTabla As String, vDato As Double) As Double
        Dim vSql As String
        Dim bd As New SqlCommand
        Dim RegistroBD As New DataTable

        Dim vCoeficiente As Double = 0
        Dim vCoeficiente_0 As Double

        Try

            ' The ascending order matters: each row whose threshold lies below the value
            ' overwrites the previous one, so the last match is the highest such threshold. For
            ' example, with rows 0→10, 100→8 and 500→6, the value 300 gives 8.
            vSql = "Select * from " & vTabla & " Order by dato asc"
            bd = New SqlCommand(vSql, cn)
            RegistroBD.Load(bd.ExecuteReader)

            For Each row As DataRow In RegistroBD.Rows

                If row("dato") = 0 Then
                    vCoeficiente_0 = row("m")
                End If

                If vDato > row("dato") Then
                    vCoeficiente = row("m")
                End If

            Next

            RegistroBD = Nothing
            bd = Nothing

        Catch ex As Exception
            AlmacenarERROR("Incidencia-191-2", ex.Message, "CALCULAR_TARIFA_BURGOS", False)
        End Try

        ' A value of 0 or less matches no row. A matched "m" of 0 also lands here. In both cases
        ' the coefficient from the zero-threshold row is used.
        If vCoeficiente = 0 Then vCoeficiente = vCoeficiente_0

        Return vCoeficiente

    End Function


End Module

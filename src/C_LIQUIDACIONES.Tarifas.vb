' Computes the fee amounts for an invoice concept, with one routine per regional scheme. Each
' routine reads the open contract form FormContrato and writes the visado amount to the shared
' field vTarifa and the registro amount to vRedap, and some routines also set supplement fields.
' Every routine first swaps pnlConcepto for datagrid_busqueda and checks that txtFechaFactura
' holds a date, and most also require a non-blank FormContrato.Norma; a failed check shows a
' message and skips the calculation. Amounts come from rate tables read through DevolverTarifa_v2
' on the shared connection cn, or from budget-based calculators. Exceptions are logged through
' funcionesGenerales.AlmacenarERROR, not rethrown.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports ClosedXML
Imports ClosedXML.Excel

Imports Newtonsoft.Json
Imports System.Deployment.Application

Partial Public Class C_LIQUIDACIONES
    Inherits System.Windows.Forms.Form

#Region "tarifas --> CALCULAR_TARIFA_COLEGIO"

    ''' <summary>
    ''' Computes only one phase from the contract budget rather than a rate table: visado when Cctp
    ''' is checked, otherwise registro when cchkRedap is checked.
    ''' </summary>
    Private Sub CALCULAR_TARIFA_ALAVA()
        ' Clearing all three results first means the phase that is not computed, and the digital
        ' supplement, end at 0 instead of keeping values from an earlier call.
        vTarifa = 0
        vRedap = 0
        vSuplementoDigital = 0

        'APLICACION DE TARIFAS
        Dim correcto As Boolean = True

        ' The panel swap runs before validation, so the search grid is shown even when the date
        ' check below fails.
        pnlConcepto.Visible = False
        datagrid_busqueda.Visible = True


        If IsDate(txtFechaFactura.Text) = False Then
            MsgBox("Fecha de Aviso incorrecta")
            correcto = False
        End If

        If correcto Then
            Try
                If (FormContrato.L_TipoIntervencion <> "") Then
                    'TIPO (Registro - Visado)
                    Dim sTipoFase As String
                    Dim Presupuesto As Double

                    sTipoFase = ""
                    ' Cctp wins when both boxes are checked, so vRedap then stays at the 0 set
                    ' above.
                    If FormContrato.Cctp.Checked Then
                        sTipoFase = "Visado"
                    ElseIf FormContrato.cchkRedap.Checked Then
                        sTipoFase = "Redap"
                    End If

                    If sTipoFase <> "" Then

                        Presupuesto = 0
                        ' A non-numeric budget falls back to 0 rather than raising an error.
                        If IsNumeric(FormContrato.PRESUPUESTO.Text) Then
                            Presupuesto = FormContrato.PRESUPUESTO.Text
                        End If
                        ' For intervention type "03" the budget is replaced by PEMseguridad,
                        ' whatever PRESUPUESTO held.
                        If (FormContrato.L_TipoIntervencion = "03") Then
                            Presupuesto = FormContrato.PEMseguridad.Text
                        End If

                        Dim UnidadesTarifaColegio As Double
                        ' The rate table name is built from the server year, so server year Y
                        ' reads table NormasY.
                        UnidadesTarifaColegio = CalcularDIP_ALAVA(FormContrato.L_TipoIntervencion, FormContrato.L_TipoOBRA, Presupuesto, sTipoFase, "Normas" & Year(G_FechaServidor_S))

                        'CARGAR UNIDAD
                        If sTipoFase = "Visado" Then
                            ' Format rounds to two decimals as a string, which is converted back
                            ' on assignment; e.g. 7.456 becomes "7.46" and then 7.46.
                            vTarifa = Format(UnidadesTarifaColegio, "##0.00")
                        Else 'REDAP
                            vRedap = Format(UnidadesTarifaColegio, "##0.00")
                        End If

                    Else
                        MsgBox("Debe selecionar Registro o Visado")
                    End If
                Else
                    MsgBox("Es necesario el TIPO DE INTERVENCIÓN")
                End If

            Catch ex As Exception
                ' Any exception is logged and swallowed, so the fields keep whatever values they
                ' had reached.
                funcionesGenerales.AlmacenarERROR("Incidencia-267", ex.Message, "econ_nuevaFactura - scmdAceptarConcepto", False)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Looks up the fixed visado and registro rates of the contract's Norma in the Normas table.
    ''' The supplement fields are not touched here.
    ''' </summary>
    Private Sub CALCULAR_TARIFA_BADAJOZ()
        'APLICACION DE TARIFAS
        Dim correcto As Boolean = True

        pnlConcepto.Visible = False
        datagrid_busqueda.Visible = True


        If IsDate(txtFechaFactura.Text) = False Then
            MsgBox("Fecha de Aviso incorrecta")
            correcto = False
        End If

        ' A blank Norma blocks the lookups, because the query would match no row and return 0.
        If Trim(FormContrato.Norma.Text) = "" Then
            MsgBox("No existe Tarifa correcta en el expediente")
            correcto = False
        End If

        If correcto Then
            Try
                If FormContrato.Cctp.Checked Then
                    ' A zero result only warns the user; vTarifa stays 0 and the routine carries
                    ' on to the registro lookup.
                    vTarifa = DevolverTarifa_v2("Select tarifavisado From Normas Where Norma=@Norma", FormContrato.Norma.Text)

                    If vTarifa = 0 Then
                        MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                    End If
                Else
                    vTarifa = 0
                End If

                If FormContrato.cchkRedap.Checked Then
                    vRedap = DevolverTarifa_v2("Select tarifaregistro From Normas Where Norma=@Norma", FormContrato.Norma.Text)

                    If vRedap = 0 Then
                        MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                    End If
                Else
                    vRedap = 0
                End If

            Catch ex As Exception
                funcionesGenerales.AlmacenarERROR("Incidencia-128", ex.Message, "econ_nuevaFactura - scmdAceptarConcepto", False)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Same lookups as the Badajoz routine, but against the table named by TablaNormas, plus fixed
    ''' management and urgency supplements.
    ''' </summary>
    Private Sub CALCULAR_TARIFA_GRANADA(ByVal TablaNormas As String)
        'APLICACION DE TARIFAS
        Dim correcto As Boolean = True

        pnlConcepto.Visible = False
        datagrid_busqueda.Visible = True


        If IsDate(txtFechaFactura.Text) = False Then
            MsgBox("Fecha de Aviso incorrecta")
            correcto = False
        End If

        If Trim(FormContrato.Norma.Text) = "" Then
            MsgBox("No existe Tarifa correcta en el expediente")
            correcto = False
        End If

        If correcto Then
            Try
                ' As in the Badajoz and Huesca routines, an unchecked box here sets vTarifa or
                ' vRedap to 0.
                If FormContrato.Cctp.Checked Then
                    vTarifa = DevolverTarifa_v2("Select tarifavisado From " & TablaNormas & " Where Norma=@Norma", FormContrato.Norma.Text)

                    If vTarifa = 0 Then
                        MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                    End If
                Else
                    vTarifa = 0
                End If

                If FormContrato.cchkRedap.Checked Then
                    vRedap = DevolverTarifa_v2("Select tarifaregistro From " & TablaNormas & " Where Norma=@Norma", FormContrato.Norma.Text)

                    If vRedap = 0 Then
                        MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                    End If
                Else
                    vRedap = 0
                End If

                ' Here G_SuplementoGestionCobro is added as a flat amount, whereas the Navarra
                ' routines treat it as a percentage of fees.
                If FormContrato.C_GestionCobro.Checked Then
                    vSuplementoGestionCobro = G_SuplementoGestionCobro
                Else
                    vSuplementoGestionCobro = 0
                End If

                ' The urgency supplement is the flat G_GestionesUrgentes value, or 0 when the box
                ' is unchecked.
                If FormContrato.cchkUrgente.Checked Then
                    vSuplementoUrgente = G_GestionesUrgentes
                Else
                    vSuplementoUrgente = 0
                End If

            Catch ex As Exception
                funcionesGenerales.AlmacenarERROR("Incidencia-128", ex.Message, "econ_nuevaFactura - scmdAceptarConcepto", False)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Behaves the same as the Badajoz routine: it reads the visado and registro rates for the
    ''' Norma from Normas and leaves the supplements unchanged.
    ''' </summary>
    Private Sub CALCULAR_TARIFA_HUESCA()
        'APLICACION DE TARIFAS
        Dim correcto As Boolean = True

        pnlConcepto.Visible = False
        datagrid_busqueda.Visible = True


        If IsDate(txtFechaFactura.Text) = False Then
            MsgBox("Fecha de Aviso incorrecta")
            correcto = False
        End If

        If Trim(FormContrato.Norma.Text) = "" Then
            MsgBox("No existe Tarifa correcta en el expediente")
            correcto = False
        End If

        If correcto Then
            Try
                If FormContrato.Cctp.Checked Then
                    vTarifa = DevolverTarifa_v2("Select tarifavisado From Normas Where Norma=@Norma", FormContrato.Norma.Text)

                    If vTarifa = 0 Then
                        MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                    End If
                Else
                    vTarifa = 0
                End If

                If FormContrato.cchkRedap.Checked Then
                    vRedap = DevolverTarifa_v2("Select tarifaregistro From Normas Where Norma=@Norma", FormContrato.Norma.Text)

                    If vRedap = 0 Then
                        MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                    End If
                Else
                    vRedap = 0
                End If

            Catch ex As Exception
                funcionesGenerales.AlmacenarERROR("Incidencia-128", ex.Message, "econ_nuevaFactura - scmdAceptarConcepto", False)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Takes both amounts from FormContrato.CalcularDIP_Alicante, so no Norma is required. A
    ''' non-digital surcharge and a reduction for official work may then apply.
    ''' </summary>
    Private Sub CALCULAR_TARIFA_ALICANTE()
        'APLICACION DE TARIFAS
        Dim correcto As Boolean = True

        pnlConcepto.Visible = False
        datagrid_busqueda.Visible = True


        If IsDate(txtFechaFactura.Text) = False Then
            MsgBox("Fecha de Aviso incorrecta")
            correcto = False
        End If

        If correcto Then
            Try
                If FormContrato.Cctp.Checked Then
                    ' The calculator's result goes through a two-decimal string before being
                    ' stored, which rounds it to cents.
                    vTarifa = Format(FormContrato.CalcularDIP_Alicante("VISADO"), "##0.00")

                    If vTarifa = 0 Then
                        MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                    End If
                Else
                    vTarifa = 0
                End If

                If FormContrato.cchkRedap.Checked Then
                    vRedap = Format(FormContrato.CalcularDIP_Alicante("REGISTRO"), "##0.00")

                    If vRedap = 0 Then
                        MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                    End If
                Else
                    vRedap = 0
                End If

                ' The surcharge applies only when the contract is neither EsDigital nor
                ' L_ContratoDigitalSica. It is computed before the official-work reduction, so it
                ' is based on the full amounts; otherwise vSuplementoDigital is left as it was.
                If Not FormContrato.EsDigital And Not FormContrato.L_ContratoDigitalSica Then
                    vSuplementoDigital = (vTarifa + vRedap) * G_SuplementoNODigital
                End If

                ' For official work, both amounts are halved and then, if the prompt answer is
                ' numeric, scaled by that percentage. For example, vTarifa 100 becomes 50, and
                ' with the default answer 20 it becomes 10. A cancelled or non-numeric answer
                ' keeps only the halving.
                If FormContrato.Tipo.Checked Then
                    'Hasta un 20% del total del la obra cuadno sea oficial hay que bajar al 50%

                    vTarifa = vTarifa * 0.5
                    vRedap = vRedap * 0.5

                    Dim sPorcentaje As String


                    sPorcentaje = InputBox("¿El colegiado quiere aplicar un porcentaje del total de la Obra Oficial?", "Obra Oficial", "20")
                    If IsNumeric(sPorcentaje) Then
                        Dim dPorcentaje As Double
                        dPorcentaje = sPorcentaje

                        vTarifa = (vTarifa * dPorcentaje) / 100
                        vRedap = (vRedap * dPorcentaje) / 100
                    End If

                End If

            Catch ex As Exception
                funcionesGenerales.AlmacenarERROR("Incidencia-128", ex.Message, "econ_nuevaFactura - scmdAceptarConcepto", False)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Reads the rates from Normas, applies G_DescuentoDigital to digital contracts, and optionally
    ''' adds a management-collection supplement based on the fees. GestionCobro_Calcular must equal
    ''' "GestionCobro_SI" for that supplement to be computed.
    ''' </summary>
    Private Sub CALCULAR_TARIFA_NAVARRA(ByVal GestionCobro_Calcular As String)
        'APLICACION DE TARIFAS
        Dim correcto As Boolean = True

        Dim Porcentaje As Double = 0
        Dim PorcentajePro As Double = 0

        pnlConcepto.Visible = False
        datagrid_busqueda.Visible = True


        If IsDate(txtFechaFactura.Text) = False Then
            MsgBox("Fecha de Aviso incorrecta")
            correcto = False
        End If

        If Trim(FormContrato.Norma.Text) = "" Then
            MsgBox("No existe Tarifa correcta en el expediente")
            correcto = False
        End If


        If correcto Then
            Try

                ' Both percentages become fractions, e.g. 50 becomes 0.5. A non-numeric box leaves
                ' the factor at 0, which zeroes the fee base below.
                If IsNumeric(txtPorcentaje.Text) Then
                    Porcentaje = txtPorcentaje.Text / 100
                End If

                If IsNumeric(txtPorcentajePro.Text) Then
                    PorcentajePro = txtPorcentajePro.Text / 100
                End If


                If FormContrato.Cctp.Checked Then
                    vTarifa = DevolverTarifa_v2("Select tarifavisado From Normas Where Norma=@Norma", FormContrato.Norma.Text)

                    If vTarifa = 0 Then
                        MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                    End If
                Else
                    vTarifa = 0
                End If

                If FormContrato.cchkRedap.Checked Then
                    vRedap = DevolverTarifa_v2("Select tarifaregistro From Normas Where Norma=@Norma", FormContrato.Norma.Text)

                    If vRedap = 0 Then
                        MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                    End If
                Else
                    vRedap = 0
                End If

                ' The discount factor multiplies both amounts; a factor of 0.9 turns 100 into 90.
                If FormContrato.EsDigital Then
                    vTarifa *= G_DescuentoDigital
                    vRedap *= G_DescuentoDigital
                End If

                'CALCULAR - GestionCobro  *********************
                vSuplementoGestionCobro = 0
                ' Any other GestionCobro_Calcular value, or an unchecked box, leaves the
                ' supplement at the 0 set just above.
                If GestionCobro_Calcular = "GestionCobro_SI" Then
                    If FormContrato.C_GestionCobro.Checked Then
                        If IsNumeric(txtHonorarios.Text) Then
                            vSuplementoGestionCobro = txtHonorarios.Text
                        End If

                        ' Worked example: fees 10000, Porcentaje 0.5 and PorcentajePro 1 give
                        ' 5000; with G_SuplementoGestionCobro 2 the next step gives 5000 × 2 / 100
                        ' = 100.
                        vSuplementoGestionCobro = vSuplementoGestionCobro * Porcentaje * PorcentajePro

                        vSuplementoGestionCobro = (vSuplementoGestionCobro * G_SuplementoGestionCobro) / 100

                        ' The minimum acts as a floor. Even a zero base, from empty fees or
                        ' percentages, yields G_SuplementoGestionCobroMinimo once the box is
                        ' checked.
                        If vSuplementoGestionCobro < G_SuplementoGestionCobroMinimo Then vSuplementoGestionCobro = G_SuplementoGestionCobroMinimo

                    End If
                End If


            Catch ex As Exception
                funcionesGenerales.AlmacenarERROR("Incidencia-128-1", ex.Message, "econ_nuevaFactura - scmdAceptarConcepto", False)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Works like the Navarra routine, but reads from TablaNormas. Digital and paper contracts read
    ''' separate rate columns, so no discount factor is applied.
    ''' </summary>
    Private Sub CALCULAR_TARIFA_NAVARRA_2016(ByVal GestionCobro_Calcular As String, ByVal TablaNormas As String)
        'APLICACION DE TARIFAS
        Dim correcto As Boolean = True

        Dim Porcentaje As Double = 0
        Dim PorcentajePro As Double = 0

        pnlConcepto.Visible = False
        datagrid_busqueda.Visible = True


        If IsDate(txtFechaFactura.Text) = False Then
            MsgBox("Fecha de Aviso incorrecta")
            correcto = False
        End If

        If Trim(FormContrato.Norma.Text) = "" Then
            MsgBox("No existe Tarifa correcta en el expediente")
            correcto = False
        End If


        If correcto Then
            Try

                If IsNumeric(txtPorcentaje.Text) Then
                    Porcentaje = txtPorcentaje.Text / 100
                End If

                If IsNumeric(txtPorcentajePro.Text) Then
                    PorcentajePro = txtPorcentajePro.Text / 100
                End If


                ' EsDigital picks the column pair VisadoElectronico/RedapElectronico or
                ' VisadoPapel/RedapPapel. Each amount is still gated by its own checkbox.
                If FormContrato.EsDigital Then
                    If FormContrato.Cctp.Checked Then
                        vTarifa = DevolverTarifa_v2("Select VisadoElectronico From " & TablaNormas & " Where Norma=@Norma", FormContrato.Norma.Text)

                        If vTarifa = 0 Then
                            MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                        End If
                    Else
                        vTarifa = 0
                    End If

                    If FormContrato.cchkRedap.Checked Then
                        vRedap = DevolverTarifa_v2("Select RedapElectronico From " & TablaNormas & " Where Norma=@Norma", FormContrato.Norma.Text)

                        If vRedap = 0 Then
                            MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                        End If
                    Else
                        vRedap = 0
                    End If
                Else
                    If FormContrato.Cctp.Checked Then
                        vTarifa = DevolverTarifa_v2("Select VisadoPapel From " & TablaNormas & " Where Norma=@Norma", FormContrato.Norma.Text)

                        If vTarifa = 0 Then
                            MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                        End If
                    Else
                        vTarifa = 0
                    End If

                    If FormContrato.cchkRedap.Checked Then
                        vRedap = DevolverTarifa_v2("Select RedapPapel From " & TablaNormas & " Where Norma=@Norma", FormContrato.Norma.Text)

                        If vRedap = 0 Then
                            MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                        End If
                    Else
                        vRedap = 0
                    End If

                End If


                'CALCULAR - GestionCobro  *********************
                vSuplementoGestionCobro = 0
                ' Uses the same fee-based formula and minimum floor as the Navarra routine.
                If GestionCobro_Calcular = "GestionCobro_SI" Then
                    If FormContrato.C_GestionCobro.Checked Then
                        If IsNumeric(txtHonorarios.Text) Then
                            vSuplementoGestionCobro = txtHonorarios.Text
                        End If

                        vSuplementoGestionCobro = vSuplementoGestionCobro * Porcentaje * PorcentajePro

                        vSuplementoGestionCobro = (vSuplementoGestionCobro * G_SuplementoGestionCobro) / 100

                        If vSuplementoGestionCobro < G_SuplementoGestionCobroMinimo Then vSuplementoGestionCobro = G_SuplementoGestionCobroMinimo

                    End If
                End If


            Catch ex As Exception
                funcionesGenerales.AlmacenarERROR("Incidencia-128-2", ex.Message, "econ_nuevaFactura - scmdAceptarConcepto", False)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Uses one of two schemes, chosen by comparing the server date with the cutoff in vFechaComp.
    ''' In both, vRedap is the flat G_REDAP amount and non-digital contracts pay a surcharge.
    ''' </summary>
    Private Sub CALCULAR_TARIFA_ALBACETE(ByVal TablaNormas As String)
        'APLICACION DE TARIFAS
        Dim correcto As Boolean = True

        pnlConcepto.Visible = False
        datagrid_busqueda.Visible = True


        If IsDate(txtFechaFactura.Text) = False Then
            MsgBox("Fecha de Aviso incorrecta")
            correcto = False
        End If


        If correcto Then
            Try

                Dim vFechaComp As Date
                vFechaComp = "1/1/2017"
                ' The comparison is strict, so a server date equal to the cutoff takes the older,
                ' rate-table branch.
                If G_FechaServidor_S > vFechaComp Then
                    If FormContrato.Cctp.Checked Then
                        vTarifa = CALCULAR_TARIFA_ALBACETE_2017(FormContrato, TablaNormas)
                    Else
                        vTarifa = 0
                    End If

                    If FormContrato.cchkRedap.Checked Then
                        ' Registro is a flat global amount here, not a table lookup.
                        vRedap = G_REDAP
                    Else
                        vRedap = 0
                    End If

                    If Not FormContrato.EsDigital Then
                        ' vSuplementoGestionCobro is not set in this routine, so the surcharge
                        ' includes whatever value that shared field already holds.
                        vSuplementoDigital = (vSuplementoGestionCobro + vTarifa + vRedap) * G_SuplementoNODigital
                    End If
                Else

                    If Trim(FormContrato.Norma.Text) = "" Then
                        MsgBox("No existe Tarifa correcta en el expediente")
                        correcto = False
                    End If

                    If FormContrato.Cctp.Checked Then

                        ' The old scheme folds the registro rate into vTarifa and then zeroes
                        ' vRedap. For example, visado 40 plus registro 10 gives vTarifa 50 and
                        ' vRedap 0, before cchkRedap may set G_REDAP.
                        vTarifa = DevolverTarifa_v2("Select Tarifavisado From " & TablaNormas & " Where Norma=@Norma", FormContrato.Norma.Text)
                        vRedap = DevolverTarifa_v2("Select Tarifaregistro From " & TablaNormas & " Where Norma=@Norma", FormContrato.Norma.Text)
                        vTarifa += vRedap
                        vRedap = 0
                    Else
                        vTarifa = 0
                    End If

                    If FormContrato.cchkRedap.Checked Then
                        vRedap = G_REDAP
                    End If

                    If Not FormContrato.EsDigital Then
                        ' The surcharge adds G_REDAP only when cchkRedap is checked, matching the
                        ' vRedap set just above.
                        vSuplementoDigital = (vSuplementoGestionCobro + vTarifa + If(FormContrato.cchkRedap.Checked, G_REDAP, 0)) * G_SuplementoNODigital
                    End If

                End If

            Catch ex As Exception
                funcionesGenerales.AlmacenarERROR("Incidencia-128", ex.Message, "econ_nuevaFactura - scmdAceptarConcepto", False)
            End Try
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Runs vsql on the shared connection cn, which this method never opens, and returns column 0
    ''' rounded to two decimals, e.g. 45.678 becomes 45.68. Exceptions reach the caller.
    ''' </summary>
    Public Function DevolverTarifa_v2(ByVal vsql As String) As Double
        Dim cmd As New SqlCommand
        Dim dt As New DataTable
        Dim resultado As Double = 0


        cmd = New SqlCommand(vsql, cn)
        dt.Load(cmd.ExecuteReader)

        ' Each row with a positive first value overwrites the result, so the last such row wins.
        ' No rows, or only zero or negative values, give 0.
        For Each row As DataRow In dt.Rows

            If row(0) > 0 Then
                resultado = Math.Round(row(0), 2)
            End If

        Next

        dt = Nothing
        cmd = Nothing

        Return resultado
    End Function

    Private Function DevolverTarifa_v2(ByVal vsql As String, ByVal vNorma As String) As Double
        Dim cmd As New SqlCommand(vsql, cn)
        Dim dt As New DataTable
        Dim resultado As Double = 0

        ' The Norma is sent as a string parameter, so the query must use the @Norma placeholder.
        cmd.Parameters.AddWithValue("@Norma", vNorma)
        dt.Load(cmd.ExecuteReader)

        For Each row As DataRow In dt.Rows

            If row(0) > 0 Then
                resultado = Math.Round(row(0), 2)
            End If

        Next

        dt = Nothing
        cmd = Nothing

        Return resultado
    End Function

    ''' <summary>
    ''' Closing is left entirely to CERRAR_CREACION_AVISO.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        CERRAR_CREACION_AVISO()
    End Sub

End Class

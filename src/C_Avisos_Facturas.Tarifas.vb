' Works out the fee amounts for a new invoice notice, with one CALCULAR_TARIFA_* routine per
' regional rate scheme. Each routine shows the search grid and hides the concept panel, then
' checks the invoice date and, in most schemes, the contract's Norma. It then fills the shared
' form-level variables vTarifa, vRedap and the supplement values from the FormContrato checkboxes.
' Rates come from a table through DevolverTarifa_v2, or from the contract form's own DIP
' calculators. Values a routine does not assign keep whatever an earlier call left in them.
' Exceptions are logged through AlmacenarERROR and are not rethrown.
Imports Microsoft.VisualBasic.compatibility
Imports ClosedXML
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Data.Sqlclient
Partial Public Class C_Avisos_Facturas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TablaNormas lets the caller choose which rate table is read. Both checks run before vOK is
    ''' tested, so the user sees every validation message at once.
    ''' </summary>
    Private Sub CALCULAR_TARIFA_GRANADA(TablaNormas As String)
        Dim vOK As Boolean = True
        pnlConcepto.Visible = False
        datagrid_busqueda.Visible = True
        If IsDate(txtFechaFactura.Text) = False Then
            MsgBox("Fecha de Aviso incorrecta")
            vOK = False
        End If
        If Trim(FormContrato.Norma.Text) = "" Then
            MsgBox("No existe Tarifa correcta en el expediente")
            vOK = False
        End If
        If vOK = True Then
            ' The Try covers only the lookups and assignments; the panel and grid visibility have
            ' already changed before validation.
            Try
                'Visado
                If FormContrato.Cctp.Checked = True Then
                    ' The table name is concatenated because SQL Server parameters cannot stand
                    ' for identifiers; only the Norma value goes through @Norma.
                    vTarifa = DevolverTarifa_v2("Select tarifavisado From " & TablaNormas & " Where Norma=@Norma", FormContrato.Norma.Text)
                    ' A zero rate only warns the user; the zero stays in vTarifa and the routine
                    ' carries on.
                    If vTarifa = 0 Then MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                Else
                    vTarifa = 0
                End If

                'Redap
                If FormContrato.cchkRedap.Checked = True Then
                    vTarifa = DevolverTarifa_v2("Select tarifaregistro From " & TablaNormas & " Where Norma=@Norma", FormContrato.Norma.Text)
                    If vTarifa = 0 Then MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                End If

                'Compruebo el suplemento de gestiones
                If FormContrato.C_GestionCobro.Checked = True Then
                    ' Here the collection-management supplement is the flat global value, not a
                    ' percentage as in the Navarra routines.
                    vSuplementoGestionCobro = G_SuplementoGestionCobro
                Else
                    vSuplementoGestionCobro = 0
                End If

                If FormContrato.cchkUrgente.Checked = True Then
                    vSuplementoUrgente = G_GestionesUrgentes
                Else
                    vSuplementoUrgente = 0
                End If
            Catch ex As Exception
                ' The error is logged under a fixed code and context string, and the routine ends
                ' without rethrowing, so the fields may be only partly updated.
                AlmacenarERROR("Incidencia-128", ex.Message, "econ_nuevaFactura - scmdAceptarConcepto", False)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same flow as the Granada routine, but the table is fixed to Normas, and the registry rate
    ''' goes to vRedap instead of vTarifa. No supplements are touched.
    ''' </summary>
    Private Sub CALCULAR_TARIFA_HUESCA()
        Dim vOK As Boolean = True
        pnlConcepto.Visible = False
        datagrid_busqueda.Visible = True
        If IsDate(txtFechaFactura.Text) = False Then
            MsgBox("Fecha de Aviso incorrecta")
            vOK = False
        End If
        If Trim(FormContrato.Norma.Text) = "" Then
            MsgBox("No existe Tarifa correcta en el expediente")
            vOK = False
        End If
        If vOK = True Then
            Try
                'Visado
                If FormContrato.Cctp.Checked = True Then
                    vTarifa = DevolverTarifa_v2("Select tarifavisado From Normas Where Norma=@Norma", FormContrato.Norma.Text)
                    If vTarifa = 0 Then MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                Else
                    vTarifa = 0
                End If

                'Redap
                If FormContrato.cchkRedap.Checked = True Then
                    ' A zero rate still only warns, so vRedap may stay 0 while vTarifa holds a
                    ' valid visado rate.
                    vRedap = DevolverTarifa_v2("Select tarifaregistro From Normas Where Norma=@Norma", FormContrato.Norma.Text)
                    If vRedap = 0 Then MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                Else
                    vRedap = 0
                End If
            Catch ex As Exception
                AlmacenarERROR("Incidencia-128", ex.Message, "econ_nuevaFactura - scmdAceptarConcepto", False)
            End Try
        End If
    End Sub
    Private Sub CALCULAR_TARIFA_BADAJOZ()
        Dim vOK As Boolean = True
        pnlConcepto.Visible = False
        datagrid_busqueda.Visible = True
        If IsDate(txtFechaFactura.Text) = False Then
            MsgBox("Fecha de Aviso incorrecta")
            vOK = False
        End If
        If Trim(FormContrato.Norma.Text) = "" Then
            MsgBox("No existe Tarifa correcta en el expediente")
            vOK = False
        End If
        If vOK = True Then
            Try
                'Visado
                If FormContrato.Cctp.Checked = True Then
                    vTarifa = DevolverTarifa_v2("Select tarifavisado From Normas Where Norma=@Norma", FormContrato.Norma.Text)
                    If vTarifa = 0 Then MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                Else
                    vTarifa = 0
                End If

                'Redap
                If FormContrato.cchkRedap.Checked = True Then
                    vRedap = DevolverTarifa_v2("Select tarifaregistro From Normas Where Norma=@Norma", FormContrato.Norma.Text)
                    If vRedap = 0 Then MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                Else
                    vRedap = 0
                End If
            Catch ex As Exception
                AlmacenarERROR("Incidencia-128", ex.Message, "econ_nuevaFactura - scmdAceptarConcepto", False)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Does not check Norma, because both amounts come from FormContrato.CalcularDIP_Alicante
    ''' rather than a table lookup.
    ''' </summary>
    Private Sub CALCULAR_TARIFA_ALICANTE()
        Dim vOK As Boolean = True
        pnlConcepto.Visible = False
        datagrid_busqueda.Visible = True
        If IsDate(txtFechaFactura.Text) = False Then
            MsgBox("Fecha de Aviso incorrecta")
            vOK = False
        End If
        If vOK = True Then
            Try
                'Sumamos el DIP del trabajo y de la visita
                'Visado
                If FormContrato.Cctp.Checked = True Then
                    ' Format with "##0.00" rounds the calculated DIP to two decimals as text,
                    ' which is converted back when it is assigned.
                    vTarifa = Format(FormContrato.CalcularDIP_Alicante("VISADO"), "##0.00")
                    If vTarifa = 0 Then MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                Else
                    vTarifa = 0
                End If

                'Redap
                If FormContrato.cchkRedap.Checked = True Then
                    vRedap = Format(FormContrato.CalcularDIP_Alicante("REGISTRO"), "##0.00")
                    If vRedap = 0 Then MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                Else
                    vRedap = 0
                End If

                ' The non-digital surcharge applies only when the contract is neither digital nor
                ' flagged L_ContratoDigitalSica. For example, 100 visado plus 20 registry with a
                ' factor of 0.1 gives 12. When either flag is set, vSuplementoDigital is left
                ' unchanged.
                If FormContrato.EsDigital = False And FormContrato.L_ContratoDigitalSica = False Then
                    vSuplementoDigital = (vTarifa + vRedap) * G_SuplementoNODigital
                End If
            Catch ex As Exception
                AlmacenarERROR("Incidencia-128-1", ex.Message, "econ_nuevaFactura - scmdAceptarConcepto", False)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Clears vTarifa, vRedap and vSuplementoDigital up front, so failed validation or a missing
    ''' selection leaves zeros rather than values from an earlier call.
    ''' </summary>
    Private Sub CALCULAR_TARIFA_ALAVA()
        Dim vOK As Boolean = True
        vTarifa = 0
        vRedap = 0
        vSuplementoDigital = 0
        pnlConcepto.Visible = False
        datagrid_busqueda.Visible = True
        If IsDate(txtFechaFactura.Text) = False Then
            MsgBox("Fecha de Aviso incorrecta")
            vOK = False
        End If
        If vOK = True Then
            Try
                'Sumamos el DIP del trabajo y de la visita
                'Visado
                Dim vTarifa_CAL As Double
                ' An empty intervention type skips the calculation and leaves the zeroed amounts
                ' in place.
                If FormContrato.L_TipoIntervencion <> "" Then
                    Dim VisadoRedap As String = ""
                    Dim PRESUPUESTO As Double
                    ' This single-line If gives Visado priority, so when both boxes are checked
                    ' only the visado amount is computed and vRedap stays 0.
                    If FormContrato.Cctp.Checked = True Then VisadoRedap = "Visado" Else If FormContrato.cchkRedap.Checked = True Then VisadoRedap = "Redap"
                    If VisadoRedap <> "" Then
                        PRESUPUESTO = 0
                        ' A non-numeric budget falls back to 0 rather than failing the conversion.
                        If IsNumeric(FormContrato.PRESUPUESTO.Text) Then PRESUPUESTO = FormContrato.PRESUPUESTO.Text
                        ' Intervention type "03" takes its base from PEMseguridad instead of the
                        ' general budget, replacing the value read just above.
                        If FormContrato.L_TipoIntervencion = "03" Then PRESUPUESTO = FormContrato.PEMseguridad.Text
                        ' The rate table is chosen by year: "Normas" followed by the four-digit
                        ' year of G_FechaServidor_S.
                        vTarifa_CAL = CalcularDIP_ALAVA(FormContrato.L_TipoIntervencion, FormContrato.L_TipoOBRA, PRESUPUESTO, VisadoRedap, "Normas" & Year(G_FechaServidor_S))
                        ' A single calculated amount is stored in either vTarifa or vRedap,
                        ' depending on which option was chosen.
                        If VisadoRedap = "Visado" Then
                            vTarifa = Format(vTarifa_CAL, "##0.00")
                        Else
                            vRedap = Format(vTarifa_CAL, "##0.00")
                        End If
                    Else
                        MsgBox("Debe selecionar Registro o Visado")
                    End If
                Else
                    MsgBox("Es necesario el TIPO DE INTERVENCIÓN")
                End If
            Catch ex As Exception
                AlmacenarERROR("Incidencia-267", ex.Message, "econ_nuevaFactura - scmdAceptarConcepto", False)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Reads both rates from Normas, applies the digital discount, then adds a percentage-based
    ''' collection supplement with a minimum.
    ''' </summary>
    Private Sub CALCULAR_TARIFA_NAVARRA()
        Dim vOK As Boolean = True
        pnlConcepto.Visible = False
        datagrid_busqueda.Visible = True
        If IsDate(txtFechaFactura.Text) = False Then
            MsgBox("Fecha de Aviso incorrecta")
            vOK = False
        End If
        If Trim(FormContrato.Norma.Text) = "" Then
            MsgBox("No existe Tarifa correcta en el expediente")
            vOK = False
        End If
        If vOK = True Then
            Try
                'Visado
                If FormContrato.Cctp.Checked = True Then
                    vTarifa = DevolverTarifa_v2("Select tarifavisado From Normas Where Norma=@Norma", FormContrato.Norma.Text)
                    If vTarifa = 0 Then MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                Else
                    vTarifa = 0
                End If

                'Redap
                If FormContrato.cchkRedap.Checked = True Then
                    vRedap = DevolverTarifa_v2("Select tarifaregistro From Normas Where Norma=@Norma", FormContrato.Norma.Text)
                    If vRedap = 0 Then MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                Else
                    vRedap = 0
                End If

                ' G_DescuentoDigital is used as a multiplier on both amounts, so a factor of 0.9
                ' turns 100 into 90.
                If FormContrato.EsDigital = True Then
                    vTarifa = vTarifa * G_DescuentoDigital
                    vRedap = vRedap * G_DescuentoDigital
                End If

                'Compruebo el suplemento de gestiones
                vSuplementoGestionCobro = 0
                If FormContrato.C_GestionCobro.Checked = True Then
                    If IsNumeric(FormContrato.HonorariosPropiedad.Text) = True Then vSuplementoGestionCobro = FormContrato.HonorariosPropiedad.Text
                    ' The supplement is a percentage of the property fees. For example, fees of
                    ' 2000 at a rate of 5 give 2000*5/100 = 100. If the minimum were 150, the
                    ' minimum would then replace the 100.
                    vSuplementoGestionCobro = vSuplementoGestionCobro * G_SuplementoGestionCobro / 100
                    'Aplicamos mínimo
                    If vSuplementoGestionCobro < G_SuplementoGestionCobroMinimo Then vSuplementoGestionCobro = G_SuplementoGestionCobroMinimo
                End If
            Catch ex As Exception
                AlmacenarERROR("Incidencia-128-1", ex.Message, "econ_nuevaFactura - scmdAceptarConcepto", False)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Newer Navarra scheme: instead of discounting one rate, it reads separate electronic or paper
    ''' columns, chosen by FormContrato.EsDigital.
    ''' </summary>
    Private Sub CALCULAR_TARIFA_NAVARRA_2016(TablaNormas As String)
        Dim vOK As Boolean = True
        pnlConcepto.Visible = False
        datagrid_busqueda.Visible = True
        If IsDate(txtFechaFactura.Text) = False Then
            MsgBox("Fecha de Aviso incorrecta")
            vOK = False
        End If
        If Trim(FormContrato.Norma.Text) = "" Then
            MsgBox("No existe Tarifa correcta en el expediente")
            vOK = False
        End If
        If vOK = True Then
            Try
                If FormContrato.EsDigital = True Then
                    'Visado
                    If FormContrato.Cctp.Checked = True Then
                        ' Electronic columns are used for digital contracts; the Else branch below
                        ' reads the matching paper columns with the same structure.
                        vTarifa = DevolverTarifa_v2("Select VisadoElectronico From " & TablaNormas & " Where Norma=@Norma", FormContrato.Norma.Text)
                        If vTarifa = 0 Then MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                    Else
                        vTarifa = 0
                    End If

                    'Redap
                    If FormContrato.cchkRedap.Checked = True Then
                        vRedap = DevolverTarifa_v2("Select RedapElectronico From " & TablaNormas & " Where Norma=@Norma", FormContrato.Norma.Text)
                        If vRedap = 0 Then MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                    Else
                        vRedap = 0
                    End If
                Else
                    'Visado
                    If FormContrato.Cctp.Checked = True Then
                        vTarifa = DevolverTarifa_v2("Select VisadoPapel From " & TablaNormas & " Where Norma=@Norma", FormContrato.Norma.Text)
                        If vTarifa = 0 Then MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                    Else
                        vTarifa = 0
                    End If

                    'Redap
                    If FormContrato.cchkRedap.Checked = True Then
                        vRedap = DevolverTarifa_v2("Select RedapPapel From " & TablaNormas & " Where Norma=@Norma", FormContrato.Norma.Text)
                        If vRedap = 0 Then MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                    Else
                        vRedap = 0
                    End If
                End If


                'Compruebo el suplemento de gestiones
                vSuplementoGestionCobro = 0
                If FormContrato.C_GestionCobro.Checked = True Then
                    If IsNumeric(FormContrato.HonorariosPropiedad.Text) = True Then vSuplementoGestionCobro = FormContrato.HonorariosPropiedad.Text
                    vSuplementoGestionCobro = vSuplementoGestionCobro * G_SuplementoGestionCobro / 100
                    'Aplicamos mínimo
                    If vSuplementoGestionCobro < G_SuplementoGestionCobroMinimo Then vSuplementoGestionCobro = G_SuplementoGestionCobroMinimo
                End If
            Catch ex As Exception
                AlmacenarERROR("Incidencia-128-2", ex.Message, "econ_nuevaFactura - scmdAceptarConcepto", False)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Chooses between two calculation schemes by comparing the server date with a cutoff. The flat
    ''' collection supplement is set first because both schemes include it in the non-digital
    ''' surcharge.
    ''' </summary>
    Private Sub CALCULAR_TARIFA_ALBACETE(TablaNormas As String)
        Dim vOK As Boolean = True
        pnlConcepto.Visible = False
        datagrid_busqueda.Visible = True
        If IsDate(txtFechaFactura.Text) = False Then
            MsgBox("Fecha de Aviso incorrecta")
            vOK = False
        End If
        If vOK = True Then
            Try
                vSuplementoGestionCobro = 0
                If FormContrato.C_GestionCobro.Checked = True Then
                    vSuplementoGestionCobro = G_SuplementoGestionCobro
                End If

                Dim vNorma_a_2017 As Date = "1/1/2017"
                ' The comparison is strict, so a server date equal to the cutoff takes the older
                ' branch.
                If G_FechaServidor_S > vNorma_a_2017 Then
                    ' After the cutoff, the visado rate comes from CALCULAR_TARIFA_ALBACETE_2017,
                    ' and registry is always the flat G_REDAP.
                    If FormContrato.Cctp.Checked = True Then vTarifa = CALCULAR_TARIFA_ALBACETE_2017(FormContrato, TablaNormas) Else vTarifa = 0

                    If FormContrato.cchkRedap.Checked = True Then vRedap = G_REDAP Else vRedap = 0

                    If FormContrato.EsDigital = False Then
                        ' The surcharge covers the supplement, visado and registry together. For
                        ' example, (10 + 100 + 20) times the factor.
                        vSuplementoDigital = (vSuplementoGestionCobro + vTarifa + vRedap) * G_SuplementoNODigital
                    End If
                Else

                    If Trim(FormContrato.Norma.Text) = "" Then
                        MsgBox("No existe Tarifa correcta en el expediente")
                        vOK = False
                    End If

                    'Visado
                    If FormContrato.Cctp.Checked = True Then
                        vTarifa = DevolverTarifa_v2("Select Tarifavisado From " & TablaNormas & " Where Norma=@Norma", FormContrato.Norma.Text)
                        vRedap = DevolverTarifa_v2("Select Tarifaregistro From " & TablaNormas & " Where Norma=@Norma", FormContrato.Norma.Text) 'Se cobra tarifa mínima mas Redap
                        ' Before the cutoff, the registry rate is folded into vTarifa, and vRedap
                        ' is cleared. For example, 80 visado plus 20 registry is stored as vTarifa
                        ' = 100 with vRedap = 0.
                        vTarifa = vTarifa + vRedap
                        vRedap = 0
                    Else
                        vTarifa = 0
                    End If

                    'Redap
                    If FormContrato.cchkRedap.Checked = True Then
                        ' Checking Redap adds the flat G_REDAP on top, separately from the
                        ' registry amount already folded into vTarifa.
                        vRedap = G_REDAP
                    End If

                    If FormContrato.EsDigital = False Then
                        ' The surcharge base adds G_REDAP only when Redap is checked, mirroring
                        ' what vRedap holds at this point.
                        vSuplementoDigital = (vSuplementoGestionCobro + vTarifa + If(FormContrato.cchkRedap.Checked, G_REDAP, 0)) * G_SuplementoNODigital
                    End If

                End If

            Catch ex As Exception
                AlmacenarERROR("Incidencia-128", ex.Message, "econ_nuevaFactura - scmdAceptarConcepto", False)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Runs a ready-made query and returns the first column of its result as a rate. Only rows
    ''' whose value is above 0 count; the last such row wins. No rows, or only zero or negative
    ''' values, give 0.
    ''' </summary>
    Public Function DevolverTarifa_v2(ByVal vsql As String) As Double
        Dim cmd As New sqlClient.SqlCommand
        Dim dt As New DataTable
        DevolverTarifa_v2 = 0
        cmd = New sqlClient.SqlCommand(vsql, cn)
        ' ExecuteReader uses the shared connection cn as it is, so the connection must already be
        ' open when this is called.
        dt.Load(cmd.ExecuteReader)
        For Each row As DataRow In dt.Rows
            If row(0) > 0 Then
                ' Math.Round defaults to round-half-to-even, so 0.125 becomes 0.12.
                DevolverTarifa_v2 = Math.Round(row(0), 2)
            End If
        Next
        dt = Nothing
        cmd = Nothing
    End Function
    Private Function DevolverTarifa_v2(ByVal vsql As String, ByVal vNorma As String) As Double
        Dim cmd As New sqlClient.SqlCommand
        Dim dt As New DataTable
        DevolverTarifa_v2 = 0
        cmd = New sqlClient.SqlCommand(vsql, cn)
        ' AddWithValue infers the parameter type from the .NET String, so Norma is sent as a
        ' string value.
        cmd.Parameters.AddWithValue("@Norma", vNorma)
        dt.Load(cmd.ExecuteReader)
        For Each row As DataRow In dt.Rows
            If row(0) > 0 Then
                DevolverTarifa_v2 = Math.Round(row(0), 2)
            End If
        Next
        dt = Nothing
        cmd = Nothing
    End Function
    ''' <summary>
    ''' Leaves notice creation through CERRAR_CREACION_AVISO, without calculating anything.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        CERRAR_CREACION_AVISO()
    End Sub
End Class

' Contract-form logic for computing a fee and keeping related database rows in step. It creates a
' default statistics row, logs contract movements with the current digital state, copies an
' existing contract's statistics, collegiate, contracting and owner rows onto the current contract
' number, and computes the fee shown in Norma according to the college province. Most methods use
' the shared cnColegio connection and the form's L_ncontrato field. Where the branches test the
' Cctp and cchkRedap boxes, they choose between visado and registro, and Cctp wins when both are
' checked. Errors are caught and passed to AlmacenarERROR with an incidence label instead of
' propagating, so callers learn of failure only through a Boolean result or a message.
Imports System.Data.SqlClient


Partial Public Class fCONTRATOSInterno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Inserts a default ESTADISTICA row for the given contract number and returns True, or returns
    ''' False after logging if any step throws. The parameter L_ncontrato shadows the form field of
    ''' the same name, so the row uses the caller's value, not the form's.
    ''' </summary>
    Private Function AgregarRegistroen_ESTADISTICAS(ByVal L_ncontrato As Long) As Boolean
        Dim Madapt As SqlDataAdapter
        Dim rs As DataSet


        Dim sqlWHERE As String
        Dim B As Boolean

        B = True
        ' The always-false condition returns no rows but still gives the adapter the table's
        ' column schema, which the command builder needs in order to generate the INSERT.
        sqlWHERE = "Select * from ESTADISTICA where 1=0"

        rs = New DataSet

        Try
            Madapt = New SqlClient.SqlDataAdapter(sqlWHERE, cnColegio)

            Madapt.Fill(rs, "NuevoRegistro")
            Dim mibuilder As New SqlCommandBuilder(Madapt)

            ' The INSERT is derived from the SELECT above, and the Update call below uses it to
            ' send the one added row.
            Madapt.InsertCommand = mibuilder.GetInsertCommand

            Dim mNueva_Fila As DataRow
            ' Rows.Add() with no arguments creates the row already in the Added state, so Update
            ' treats it as an insert.
            mNueva_Fila = rs.Tables("NuevoRegistro").Rows.Add()
            mNueva_Fila("ENCONTRATO") = L_ncontrato
            ' Defaults are one building with one floor above ground, no dwellings and zero area
            ' for every use.
            mNueva_Fila("NEdificios") = 1
            mNueva_Fila("EdifSobreNPlantas") = 1
            mNueva_Fila("NViviendas") = 0
            mNueva_Fila("SuperDestVivienda") = 0
            mNueva_Fila("SuperDestGaraje") = 0
            mNueva_Fila("SuperDestOtrosUsos") = 0


            ' Sends the single Added row through the generated INSERT; constraint or connection
            ' errors land in the Catch.
            Madapt.Update(rs, "NuevoRegistro")


        Catch ex As Exception
            B = False
            AlmacenarERROR("Incidencia-102", ex.Message, "FCONTRATOS - Crear registro estadística", False)
        End Try
        Return B
    End Function

    ''' <summary>
    ''' Appends a row to Contrato_Movimientos for the form's current contract and refreshes the
    ''' state grid on success. The description is Descripcion, then optionally the digital state,
    ''' the download flag and a visado/registro tag, then the user name, all cut to 255 characters.
    ''' Example: Descripcion "Alta", GrabarEstado True, state "Pendiente", cokdescarga and Cctp
    ''' checked gives "Alta - Estado: Pendiente - Apto para descarga: Sí - Exp. VISADO  -usr: "
    ''' followed by the user name.
    ''' </summary>
    Public Sub Agregar_Movimiento_Contrato(ByVal Denominacion As String, Optional GrabarEstado As Boolean = False, Optional Descripcion As String = "")
        Dim sqlMov As String

        Dim Where_mov As String
        Dim sqlDenominacion As String
        Dim sqlDescripcion As String
        Dim cd_app As String
        Dim visado_registro As String
        Dim q As SqlCommand
        ' The contract number is concatenated into the statement text, while the denomination and
        ' description go as parameters; the pieces are joined in order when CommandText is
        ' assigned.
        sqlMov = "insert into Contrato_Movimientos (mov_ncontrato,mov_denominacion,mov_descripcion) VALUES (" & L_ncontrato
        Where_mov = ")"
        sqlDenominacion = ",@mov_denominacion"

        sqlDescripcion = " -usr: " & G_Usuario_Nombre
        cd_app = ""
        visado_registro = ""
        Try
            q = New SqlCommand
            q.Connection = cnColegio
            If GrabarEstado Then
                If cokdescarga.Checked Then
                    cd_app = " - Apto para descarga: Sí"
                Else
                    cd_app = " - Apto para descarga: No"
                End If
                ' Visado wins over registro when both boxes are checked; with neither checked, no
                ' tag is added.
                If Cctp.Checked Then
                    visado_registro = " - Exp. VISADO "
                Else
                    If cchkRedap.Checked Then
                        visado_registro = " - Exp. REGISTRO "
                    End If
                End If

                sqlDescripcion = " - Estado: " & cmbcEstadoDigital.Text & cd_app & visado_registro & sqlDescripcion
            End If
            ' Left keeps the first 255 characters, so a long Descripcion pushes out the state and
            ' user suffix first.
            sqlDescripcion = Microsoft.VisualBasic.Left(Descripcion & sqlDescripcion, 255)
            ' If() substitutes an empty string when Denominacion is Nothing.
            q.Parameters.AddWithValue("@mov_denominacion", If(Denominacion, ""))
            q.Parameters.AddWithValue("@mov_descripcion", sqlDescripcion)
            ' The variable is reused as the placeholder text; if an exception is raised before
            ' this point, the statement logged in the Catch contains the description text instead.
            sqlDescripcion = ",@mov_descripcion"
            q.CommandText = sqlMov & sqlDenominacion & sqlDescripcion & Where_mov
            q.ExecuteNonQuery()

            ' The grid reload runs only when the insert succeeded.
            CargarGridEstados()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-104", ex.Message & " " & sqlMov & sqlDenominacion & sqlDescripcion & Where_mov, "Agregar_Movimiento_Contrato", False)

        End Try

    End Sub
    ''' <summary>
    ''' Does nothing when Pertenece_a_DORTENO is False; otherwise it opens the Dorteno dialog modally.
    ''' Any exception raised here shows the "no mutua" message, whatever its cause.
    ''' </summary>
    Private Sub SUB_ComprobarDorteno()
        Try
            If Pertenece_a_DORTENO(L_ncontrato) = False Then Exit Sub
            Dim f As Dorteno
            f = New Dorteno
            Dim B As Boolean = True
            ' Dorteno receives, through formcontratos, a separate fCONTRATOS instance that carries
            ' only the contract number and expedient code; this form itself is not passed.
            Dim Forigen As New fCONTRATOS
            Forigen.L_ncontrato = L_ncontrato
            Forigen.L_codExpediente = L_codExpediente

            f.L_ContratoVisado = L_ContratoVisado

            f.CargarGridDorteno(L_ncontrato)
            f.formcontratos = Forigen
            f.ShowDialog()
        Catch ex As Exception
            MsgBox("El colegiado seleccionado no tiene mutua", MsgBoxStyle.Information, "Mutua")
        End Try

    End Sub
    ''' <summary>
    ''' Copies rows from contract L_Duplicado_nContratoOriginal onto L_ncontrato with INSERT ...
    ''' SELECT, in the order ESTADISTICA, CONTRATOSCOLEGIADOS, CONTRATADOPOR, CONTRATOSPROPIETARIOS.
    ''' Each step runs only if every earlier one succeeded. The inserts share no transaction, so
    ''' rows copied before a failure stay in place. A table with no rows for the original copies
    ''' nothing and still counts as success.
    ''' </summary>
    Private Function DUPLICAR_ESTADISTICA_CONTRATOSCOLEGIADOS_CONTRATADOPOR() As Boolean
        Dim q As SqlCommand
        Dim sql As String
        Dim B_Correcto As Boolean
        Dim MENSAJE As String
        q = New SqlCommand
        B_Correcto = True

        MENSAJE = ""

        Try
            ' Every listed ESTADISTICA column is copied unchanged except the contract column,
            ' which takes the new number as a quoted literal.
            sql = "INSERT INTO ESTADISTICA " &
            "(" &
            "            [ENContrato], [TipoObra], [DestinoPrincipal], [ClasePromotor], [NEdificios], [NViviendas], [ProteccionOficial], [SuperTotal], [SuperDestVivienda], [SuperDestGaraje], [SuperDestOtrosUsos], [SuperMaterialProyecto], [EdifSobreNPlantas] " &
            "                                                                          ,[EdifSobreSuperficie],[EdifSobreAltura],[EdifBajoNPlantas],[EdifBajoSuperficie],[EdifEntreMedianeras],[EdifEntreMasUnLado],[UsoEdificio],[EstudioGeotecnico],[ControlCalidad],[NivelControl],[Asegura1Colegidao],[Asegura2Colegidao]" &
            "                                                                                                                  ,[Asegura3Colegidao],[AseguraPromotor]      ,[Ejecucion]      ,[EdifEntreMedianerasNoProcede]      ,[EstudioGeotecnicoNoProcede]      ,[ControlCalidadNoProcede],[E_EdificiosColindantes],[ECodigoBarras] " &
            "                                                                                                                                              ,[EFecha1],[EFecha2],[EFecha3],[EFecha4],[EFecha5],[EFecha6],[EFecha7],[EFecha8],[EFecha9],[EObservaciones],[EFechaImp1],[EFechaImp2],[EFechaImp3],[EFechaImp4],[EFechaImp5],[EFechaImp6],[EFechaImp7],[EFechaImp8],[EFechaImp9]      ,[ECPestadisticaConsejo]      ,[ETipoConstruccion]      ,[EDuracionObra]      ,[REF_Catastral]) " &
            "                                                                                                                                                                                                                                                                                                                                                                          SELECT " &
            "                                                                                                                                                                                                                                                                                                                                                            '" & L_ncontrato & "',[TipoObra],[DestinoPrincipal],[ClasePromotor],[NEdificios] ,[NViviendas],[ProteccionOficial],[SuperTotal],[SuperDestVivienda],[SuperDestGaraje],[SuperDestOtrosUsos],[SuperMaterialProyecto],[EdifSobreNPlantas] " &
            "                                                                                                                                                                      ,[EdifSobreSuperficie],[EdifSobreAltura],[EdifBajoNPlantas],[EdifBajoSuperficie],[EdifEntreMedianeras],[EdifEntreMasUnLado],[UsoEdificio],[EstudioGeotecnico],[ControlCalidad],[NivelControl],[Asegura1Colegidao],[Asegura2Colegidao]" &
            "                                                                                                                  ,[Asegura3Colegidao],[AseguraPromotor]      ,[Ejecucion]      ,[EdifEntreMedianerasNoProcede]      ,[EstudioGeotecnicoNoProcede]      ,[ControlCalidadNoProcede],[E_EdificiosColindantes],[ECodigoBarras] " &
            "                                                                                                                                              ,[EFecha1],[EFecha2],[EFecha3],[EFecha4],[EFecha5],[EFecha6],[EFecha7],[EFecha8],[EFecha9],[EObservaciones],[EFechaImp1],[EFechaImp2],[EFechaImp3],[EFechaImp4],[EFechaImp5],[EFechaImp6],[EFechaImp7],[EFechaImp8],[EFechaImp9]      ,[ECPestadisticaConsejo]      ,[ETipoConstruccion]      ,[EDuracionObra]      ,[REF_Catastral] " &
            "            FROM ESTADISTICA WHERE ENCONTRATO=" & L_Duplicado_nContratoOriginal
            ' The same command object serves all four statements; only its text changes.
            q.Connection = cnColegio
            q.CommandText = sql
            q.ExecuteNonQuery()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-115", sql & " " & ex.Message, "DUPLICAR_ESTADISTICA_CONTRATOSCOLEGIADOS_CONTRATADOPOR", False)
            ' MENSAJE ends up holding the first failure's text, because later steps are skipped
            ' once B_Correcto is False.
            MENSAJE = "Error al crear la estadística"
            B_Correcto = False
        End Try

        If B_Correcto = True Then
            Try
                ' In the copied collegiate rows, cantidad, SRC, Total and PrimerPlazo are reset to
                ' zero. Percentages, tax fields, invoice references and the five co-collegiate
                ' slots are carried over.
                sql = "INSERT INTO CONTRATOSCOLEGIADOS " &
                   "( [CNContrato]," &
                   "[CCColegiado]," &
                   "[Porcentage]," &
                   "[cantidad]," &
                   "[CoberturaMusaat]," &
                   "[SRC]," &
                   "[Total]," &
                   "[PrimerPlazo]," &
                   "[Irpf]," &
                   "[CC_musaatPlus]," &
                   "[IVA]," &
                   "[cTablaFactColegio]," &
                   "[cTablaFactAgencia]," &
                   "[cNumFactColegio]," &
                   "[cNumFactAgencia]," &
                   "[cFactColegioPagada]," &
                   "[cFactAgenciaPagada] " &
                   ",[cFormaPagoDigital]      ,[cColegiado1]      ,[cPorcentaje1]      ,[cColegiado2]      ,[cPorcentaje2]      ,[cColegiado3]      ,[cPorcentaje3]      ,[cColegiado4]      ,[cPorcentaje4]      ,[cColegiado5]      ,[cPorcentaje5])" &
                   "                    SELECT " &
                   "  '" & L_ncontrato & "',[CCColegiado],[Porcentage],0,[CoberturaMusaat],0,0,0,[Irpf],[CC_musaatPlus],[IVA],[cTablaFactColegio],[cTablaFactAgencia],[cNumFactColegio],[cNumFactAgencia],[cFactColegioPagada],[cFactAgenciaPagada] " &
                   ",[cFormaPagoDigital]      ,[cColegiado1]      ,[cPorcentaje1]      ,[cColegiado2]      ,[cPorcentaje2]      ,[cColegiado3]      ,[cPorcentaje3]      ,[cColegiado4]      ,[cPorcentaje4]      ,[cColegiado5]      ,[cPorcentaje5] " &
                   "            FROM CONTRATOSCOLEGIADOS WHERE CNCONTRATO=" & L_Duplicado_nContratoOriginal
                q.Connection = cnColegio
                q.CommandText = sql
                q.ExecuteNonQuery()
            Catch ex As Exception
                AlmacenarERROR("Incidencia-116", sql & " " & ex.Message, "DUPLICAR_ESTADISTICA_CONTRATOSCOLEGIADOS_CONTRATADOPOR", False)
                MENSAJE = "Error al crear la CONTRATOSCOLEGIADOS"
                B_Correcto = False
            End Try

        End If

        If B_Correcto = True Then
            Try
                ' Only the owner link is copied, with the contract column replaced by the new
                ' number.
                sql = "INSERT INTO CONTRATADOPOR (CPORCONTRATO,CPORPROPIETARIO)  SELECT '" & L_ncontrato & "',CPORPROPIETARIO FROM CONTRATADOPOR WHERE CPORCONTRATO=" & L_Duplicado_nContratoOriginal
                q.Connection = cnColegio
                q.CommandText = sql
                q.ExecuteNonQuery()
            Catch ex As Exception
                AlmacenarERROR("Incidencia-117", sql & " " & ex.Message, "DUPLICAR_ESTADISTICA_CONTRATOSCOLEGIADOS_CONTRATADOPOR", False)
                MENSAJE = "Error al crear la CONTRATADOPOR"
                B_Correcto = False
            End Try

        End If
        If B_Correcto = True Then
            Try
                ' Owner shares are copied with their amounts unchanged, unlike the collegiate
                ' step, which zeroes its amounts.
                sql = "INSERT INTO CONTRATOSPROPIETARIOS ([CNContrato],[CCodPropietario],[Porcentaje],[Cantidad],[PrimerPlazo],[Irpf],[CP_CantIRPF],[CP_Colegiado],[CP_IVA],[CP_IRPF]) " &
                " SELECT '" & L_ncontrato & "',[CCodPropietario],[Porcentaje],[Cantidad],[PrimerPlazo],[Irpf],[CP_CantIRPF],[CP_Colegiado],[CP_IVA],[CP_IRPF] FROM CONTRATOSPROPIETARIOS WHERE CNContrato=" & L_Duplicado_nContratoOriginal
                q.Connection = cnColegio
                q.CommandText = sql
                q.ExecuteNonQuery()
            Catch ex As Exception
                AlmacenarERROR("Incidencia-117-2", sql & " " & ex.Message, "DUPLICAR_ESTADISTICA_CONTRATOSCOLEGIADOS_CONTRATADOPOR", False)
                MENSAJE = "Error al crear la CONTRATASPROPIETARIOS"
                B_Correcto = False
            End Try
        End If
        ' A single message box reports the failed step; on success nothing is shown and the caller
        ' only sees True.
        If B_Correcto = False Then MsgBox("Duplicado con errores" & vbCrLf & MENSAJE, MsgBoxStyle.Exclamation)
        Return B_Correcto
    End Function
    ''' <summary>
    ''' Replaces a typed period with a comma in HonorariosPropiedad by suppressing the key and
    ''' sending a comma in its place, and resets the box colour on every keypress. Because the
    ''' Select tests the control name, any other box added to Handles would get only the colour
    ''' reset until a case is added for it.
    ''' </summary>
    Private Sub PulsarTecla_CajasTexto(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles HonorariosPropiedad.KeyPress

        Dim contX As System.Windows.Forms.TextBox

        contX = CType(sender, System.Windows.Forms.TextBox)
        contX.BackColor = System.Drawing.Color.White

        Select Case contX.Name
            Case "HonorariosPropiedad"
                Select Case e.KeyChar
                    Case "."c
                        ' SendKeys queues the comma to the focused control, which raises KeyPress
                        ' again with a comma that passes through unchanged.
                        SendKeys.Send("{,}")
                        e.Handled = True
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Fills Norma with the contract fee or opens the C_Normas rates dialog, depending on
    ''' G_ProvinciaColegio. Fee branches read the visado/registro boxes, the intervention and work
    ''' types and an amount from the form, then call a province routine. Branches that set sql_arbol
    ''' leave the fee to the dialog, and BURGOS and CACERES do nothing at all.
    ''' </summary>
    Private Sub CALCULARTARIFA()
        Dim Visado_Registro As String
        Dim sql_tarifaVC As String
        Dim hayquemodificar As Boolean = False
        Dim tabla_normas As String
        Dim uTipoint As String = ""

        Dim uTipoObra As String = ""
        Dim L_Norma As Double = 0
        Dim L_Total As Double = 0
        tabla_normas = "Normas"

        Dim L_SuperficieC As Double = 0

        ' Once the server year is past the threshold, the rates table name carries the four-digit
        ' year as a suffix. Several branches below build that year-suffixed name directly instead
        ' of using tabla_normas.
        If Year(G_FechaServidor_S) > 2015 Then tabla_normas = "Normas" & Year(G_FechaServidor_S)

        ' An empty value means no dialog; "_" makes the dialog load its tree from tabla_normas;
        ' any other value is a query the dialog displays.
        Dim sql_arbol As String = ""

        Select Case UCase(G_ProvinciaColegio)
            Case "ALBACETE"
                Dim NF_180116 As Date
                Dim qfv As Boolean
                NF_180116 = "1/1/2017"
                qfv = False
                ' The visa date decides when it parses as a date; otherwise the server date is
                ' compared with NF_180116.
                If IsDate(FechaVisado.Text) Then
                    Dim FV As Date
                    FV = CDate(FechaVisado.Text)
                    If FV > NF_180116 Then
                        qfv = True
                    End If
                Else
                    If G_FechaServidor_S > NF_180116 Then
                        qfv = True
                    End If
                End If
                If qfv = True Then
                    ' The Albacete fee routine reads a contract form, so the values it reads are
                    ' handed to it on one, as SUB_ComprobarDorteno hands this contract to Dorteno.
                    Dim Forigen As New fCONTRATOS
                    Forigen.cchkRedap.Checked = cchkRedap.Checked
                    Forigen.Cctp.Checked = Cctp.Checked
                    Forigen.L_TipoIntervencion = L_TipoIntervencion
                    Forigen.L_TipoOBRA = L_TipoOBRA
                    Forigen.SUPERFICIE.Text = SUPERFICIE.Text
                    L_Norma = CALCULAR_TARIFA_ALBACETE_2017(Forigen, tabla_normas)
                    ' The temporary form is needed only for the call and is disposed straight
                    ' after it.
                    Forigen.Dispose()
                    ' Example: a base of 200 with G_SuplementoNODigital 0.1 on a non-digital
                    ' contract gives an L_Total of 20 and a Norma of 220.00; on a digital one
                    ' L_Total stays 0 and Norma shows 200.00.
                    If EsDigital = False Then
                        L_Total = L_Norma * G_SuplementoNODigital
                    End If

                    Norma.Text = Format(L_Norma + L_Total, "##,##0.00")
                Else
                    ' Before the cutoff a fixed table name is used, and the rates tree is shown
                    ' instead of a computed fee.
                    tabla_normas = "Normas2016"
                    sql_arbol = "_"
                    hayquemodificar = True
                End If
            Case "GRANADA", "HUESCA", "BADAJOZ", "LEON"
                sql_arbol = "_"
                hayquemodificar = True
            Case "NAVARRA"
                If Year(G_FechaServidor_S) > 2015 Then
                    ' Navarra never computes a fee here; it only shows a grid query whose price
                    ' columns depend on whether the server year is past the threshold.
                    sql_arbol = "SELECT NORMA,GRUPO, DESCRIPCION, RedapElectronico AS 'REGISTRO DIGITAL', RedapPapel  AS 'REGISTRO PAPEL', VisadoElectronico  AS 'VISADO DIGITAL', VisadoPapel  AS 'VISADO PAPEL' FROM " & tabla_normas & " ORDER BY norma"

                Else
                    sql_arbol = "SELECT NORMA,GRUPO, DESCRIPCION, TARIFAREGISTRO AS 'TARIFA REGISTRO', TARIFAVISADO AS 'TARIFA VISADO' FROM NORMAS ORDER BY norma"

                End If
            Case "ALICANTE"
                ' The form is marked modified before the fee is known, even when neither box is
                ' checked.
                L_Modificacion = True
                If Cctp.Checked = True Then
                    Visado_Registro = "VISADO"
                Else
                    If cchkRedap.Checked = True Then
                        Visado_Registro = "REGISTRO"
                    End If
                End If
                If Visado_Registro <> "" Then
                    L_Norma = Math.Round(CalcularDIP_Alicante(Visado_Registro), 2)
                    If EsDigital = False And L_ContratoDigitalSica = False Then
                        ' The supplement applies only when both EsDigital and
                        ' L_ContratoDigitalSica are False; 200 with 0.1 gives 200*0.1+200 = 220.
                        L_Norma = (L_Norma * G_SuplementoNODigital) + L_Norma
                    End If
                    ' The rounded Double is converted to text implicitly, so it shows no thousands
                    ' grouping, unlike the Format calls elsewhere.
                    Norma.Text = Math.Round(L_Norma, 2)
                Else
                    MsgBox("Debe selecionar Registro o Visado")
                End If
            Case "ALAVA"

                ' Alava reports problems in lblmensajes instead of a message box, and the label is
                ' hidden first so a stale message disappears on a successful run.
                lblmensajes.Visible = False
                If L_TipoIntervencion <> "" Then
                    L_Modificacion = True
                    If Cctp.Checked = True Then
                        Visado_Registro = "Visado"
                    Else
                        If cchkRedap.Checked = True Then
                            Visado_Registro = "Redap"
                        End If
                    End If
                    If Visado_Registro <> "" Then
                        L_Total = 0
                        If IsNumeric(PRESUPUESTO.Text) = True Then L_Total = PRESUPUESTO.Text
                        ' For intervention type "03" the fee base is PEMseguridad instead of
                        ' PRESUPUESTO; a non-numeric box leaves the base at 0.
                        If L_TipoIntervencion = "03" Then
                            L_Total = 0
                            If IsNumeric(PEMseguridad.Text) = True Then L_Total = PEMseguridad.Text
                        End If
                        L_Norma = CalcularDIP_ALAVA(L_TipoIntervencion, L_TipoOBRA, L_Total, Visado_Registro, "Normas" & Year(G_FechaServidor_S))
                        Norma.Text = Format(L_Norma, "##,##0.00")

                    Else
                        lblmensajes.Text = "Debe selecionar Registro o Visado"
                        lblmensajes.Visible = True
                    End If
                Else
                    lblmensajes.Text = "Es necesario el TIPO DE INTERVENCIÓN"
                    lblmensajes.Visible = True
                End If
            ' These provinces get no action and no dialog, so Norma keeps its current text.
            Case "BURGOS", "CACERES"

            Case "CIUDAD REAL", "CUENCA"
                sql_arbol = "_"
                hayquemodificar = True
            Case "LA RIOJA"
                Dim l_Sup As Double = 0
                ' Only a numeric intervention code is accepted; otherwise uTipoint stays empty and
                ' the message below is shown. PRESUPUESTO is what gets passed as l_Sup.
                If IsNumeric(L_TipoIntervencion) = True Then uTipoint = L_TipoIntervencion
                If IsNumeric(PRESUPUESTO.Text) = True Then l_Sup = CDbl(PRESUPUESTO.Text)
                If Cctp.Checked = True Then
                    sql_tarifaVC = "tarifavisado"
                Else
                    If cchkRedap.Checked = True Then
                        sql_tarifaVC = "tarifaregistro"
                    End If
                End If
                If uTipoint <> "" And sql_tarifaVC <> "" Then
                    L_Norma = CalcularTarifa_LaRioja(uTipoint, l_Sup, sql_tarifaVC, "Normas" & Year(G_FechaServidor_S))
                Else
                    MsgBox("Falta un 'Tipo de Intervención' correcto o marcar Visado/Registro")
                End If
                ' Runs even after the missing-data message, so Norma then shows 0 as "0.00" with
                ' the current culture's decimal separator.
                Norma.Text = Format(L_Norma, "##0.00")
            Case "TENERIFE"
                If IsNumeric(L_TipoIntervencion) = True Then uTipoint = L_TipoIntervencion

                If Cctp.Checked = True Then
                    sql_tarifaVC = "tarifavisado"
                Else
                    If cchkRedap.Checked = True Then
                        sql_tarifaVC = "tarifaregistro"
                    End If
                End If
                ' For the listed intervention codes, a checked CIT switches the rate column to
                ' tarifaredoc, overriding visado or registro; for other codes CIT has no effect.
                Select Case uTipoint
                    Case "03", "04", "05", "11", "12", "13", "14", "15", "16", "17"
                        If CIT.Checked = True Then
                            sql_tarifaVC = "tarifaredoc"
                        End If
                    Case Else
                End Select

                If uTipoint <> "" And sql_tarifaVC <> "" Then
                    L_Norma = CalcularTarifa_TENERIFE(uTipoint, sql_tarifaVC, "Normas" & Year(G_FechaServidor_S))
                Else
                    MsgBox("Falta un 'Tipo de Intervención' correcto o marcar Visado/Registro")
                End If

                Norma.Text = Format(L_Norma, "##0.00")
            Case "CORDOBA"
                Dim l_Sup As Double = 0
                If IsNumeric(L_TipoIntervencion) = True Then uTipoint = L_TipoIntervencion
                If IsNumeric(L_TipoOBRA) = True Then uTipoObra = L_TipoOBRA
                If IsNumeric(PRESUPUESTO.Text) = True Then l_Sup = CDbl(PRESUPUESTO.Text)
                If Cctp.Checked = True Then
                    sql_tarifaVC = "tarifavisado"
                Else
                    If cchkRedap.Checked = True Then
                        sql_tarifaVC = "tarifaregistro"
                    End If
                End If

                ' Córdoba calls its routine without checking the inputs, so empty codes or an
                ' unset rate column are passed to CalcularTarifa_CORDOBA as they are.
                L_Norma = CalcularTarifa_CORDOBA(uTipoint, l_Sup, sql_tarifaVC, "Normas" & Year(G_FechaServidor_S), uTipoObra)
                Norma.Text = Format(L_Norma, "##0.00")

            Case "BALEARES"
                Dim l_Sup As Double = 0
                If IsNumeric(L_TipoIntervencion) = True Then uTipoint = L_TipoIntervencion
                ' Baleares takes the area from SUPERFICIE instead of the budget, and a checked CIT
                ' selects tarifaredoc for any intervention code.
                If IsNumeric(SUPERFICIE.Text) = True Then L_SuperficieC = SUPERFICIE.Text
                If Cctp.Checked = True Then
                    sql_tarifaVC = "tarifavisado"
                Else
                    If cchkRedap.Checked = True Then
                        sql_tarifaVC = "tarifaregistro"
                    End If
                End If
                If CIT.Checked = True Then
                    sql_tarifaVC = "tarifaredoc"
                End If


                If uTipoint <> "" And sql_tarifaVC <> "" Then
                    ' Unlike the Albacete and Alicante branches, no surcharge is applied in this
                    ' method; EsDigital is handed to the routine instead.
                    L_Norma = CalcularTarifa_IBIZA(uTipoint, L_SuperficieC, sql_tarifaVC, "Normas" & Year(G_FechaServidor_S), EsDigital)
                Else
                    MsgBox("Falta un 'Tipo de Intervención' correcto o marcar Visado/Registro")
                End If
                Norma.Text = Format(L_Norma, "##0.00")
            Case Else
                ' A province not listed above is logged as Incidencia-0 and then falls back to the
                ' rates tree dialog.
                AlmacenarERROR("Incidencia-0", "no deberia haber tarifas en else en 2016", "", False)
                sql_arbol = "_"
                hayquemodificar = True
        End Select

        ' The dialog is shown modally and disposed once it closes; any failure building or showing
        ' it is both displayed and logged as Incidencia-118.
        If sql_arbol <> "" Then
            Try
                Dim frmnorma As New C_Normas
                If hayquemodificar = True Then
                    frmnorma.CargarArbol(tabla_normas)
                Else
                    frmnorma.Mostrar(sql_arbol)
                End If
                frmnorma.ShowDialog()
                frmnorma.Dispose()
            Catch ex As Exception
                MsgBox("Incidencia-118" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "sub_cmdTarifa ")
                AlmacenarERROR("Incidencia-118", ex.Message, "sub_cmdTarifa ", False)
            End Try
        End If


    End Sub

    ''' <summary>
    ''' Any edit in the listed controls marks the contract as modified; because Norma is among them,
    ''' every fee written by CALCULARTARIFA also sets L_Modificacion.
    ''' </summary>
    Private Sub AutorArquitecto_TextChanged(sender As Object, e As System.EventArgs) Handles AutorArquitecto.TextChanged, Representante.TextChanged, Representante_CIF.TextChanged, CnewPuerta.TextChanged, CnewEscalera.TextChanged, CnewPortal.TextChanged, CnewPiso.TextChanged, CnewNumero.TextChanged, HonorariosPropiedad.TextChanged, Norma.TextChanged, ClaseTrabajo.TextChanged, Observaciones.TextChanged, txtObraAnterior.TextChanged, txtTexto1.TextChanged, txtFecha1.TextChanged
        L_Modificacion = True
    End Sub
End Class

' Runs the automated visa or registration, invoicing, signing and notification sequence for the
' contract open in FormContrato, started from one button on the digital signature form. The work
' is a chain of gated stages: pre-checks on the contract and the selected files, fee calculation
' and bounds, payer checks on each colegiado, visa through FormContrato.FVISAR_CONTRATO, one
' invoice per paying colegiado, signing, export and email. Boolean flags carry the outcome of each
' stage forward, and a stage runs only when the flags before it allow. The stages share the
' connection cn, L_ncontrato and L_codExpediente. sMensajeIncidenciasFirmaDigital keeps the latest
' incidence message, which is shown at the end unless signing succeeded.
Imports System.Data.SqlClient

Partial Public Class fFirmaDigital
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads its inputs from FormContrato and module-level values and writes L_codVisado when a
    ''' visa code is issued.
    ''' </summary>
    Private Sub cmdAutomatizado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAutomatizado.Click
        ' sDivisor starts as Nothing, which & treats as an empty string, so the first invoice
        ' result added to sOk has no leading line break.
        Dim sDivisor, sCodTrab, sCodTrabRegistro, sCodTrabVisado, sConcepto, sConceptoRegistro, sConceptoVisado As String
        Dim sFormaDePago, sMensajeIncidenciasFirmaDigital As String
        Dim Importe_Final As Double
        Dim clasetrabajo, Expediente, sfechacontrato As String
        Dim L_Valido_para_Visar, L_Valido_para_Facturar, L_Valido_con_fletase, L_Valido_con_PagoReferencia, L_Valido_Porcentaje As Boolean
        ' sFirmados holds the Boolean result of signing, despite its string-like prefix.
        Dim L_Valido_para_Firmar, L_resVisado, L_Paso_a_facturacion, sFirmados, L_Valido_Firma_signaturitExitosamente As Boolean
        Dim cobroporReferencia As Boolean
        Dim ImporteCalculado As Double
        Dim SCadena, sNombreColegiado As String
        Dim sMensaje, Destinario_Correo, AsuntoCorreo, CuerpoCorreo, sPropietario As String
        Const Adjunto0 As String = ""
        Dim sTipoFirma As String = ""
        Dim sOk As String = ""

        'inicializar booleanas para que se valide 
        L_Valido_para_Visar = True
        L_Valido_para_Facturar = True
        L_Valido_con_fletase = True
        L_Valido_con_PagoReferencia = True
        L_Valido_Porcentaje = True
        ' The outcome flags start False and become True only when their stage succeeds.
        L_Valido_para_Firmar = False
        L_resVisado = False
        L_Paso_a_facturacion = False
        L_Valido_Firma_signaturitExitosamente = False

        Dim Com As New System.Data.SqlClient.SqlCommand
        Dim TablaCol As New System.Data.DataTable
        Dim ComCodTrab As New System.Data.SqlClient.SqlCommand
        Dim tabla_codigos_trabajos As New System.Data.DataTable

        'PARA PERSONALIZACION DEL SELECT CASE
        Select Case G_ProvinciaColegio_Prefijo
            Case "AL"
                'ALICANTE IMPORTE DE FACTURAS
                sConceptoVisado = "DERECHO INTERVENCIÓN DE VISADO"
                sCodTrabVisado = "700000001"
                sConceptoRegistro = "DERECHO INTERVENCIÓN DE REGISTRO"
                sCodTrabRegistro = "700000003"
        End Select

        Try
            ' Cctp takes precedence over cchkRedap. If neither is checked, sTipoFirma stays "" and
            ' the P02 check stops the process.
            If FormContrato.Cctp.Checked Then
                sTipoFirma = "VISADO"
                sConcepto = sConceptoVisado
                sCodTrab = sCodTrabVisado
            ElseIf FormContrato.cchkRedap.Checked Then
                sTipoFirma = "REGISTRO"
                sConcepto = sConceptoRegistro
                sCodTrab = sCodTrabRegistro
            End If

            If L_Valido_para_Visar = True Then
                If FormContrato.L_ContratoVisado Then
                    L_Valido_para_Visar = False
                    sMensajeIncidenciasFirmaDigital = "P01) contrato ya VISADO, no requiere automatizar"
                End If
            End If

            If L_Valido_para_Visar = True Then
                If sTipoFirma = "" Then
                    sMensajeIncidenciasFirmaDigital = "P02) No se ha elegido el tipo de actuación VISADO o REGISTRO, márquelo y vuelva  a AUTOMATIZAR"
                    L_Valido_para_Visar = False
                End If
            End If

            If L_Valido_para_Visar = True Then
                L_Valido_para_Visar = False
                ' The loop body only runs when at least one cell is selected, so the flag ends
                ' True exactly when SelectedCells.Count > 0.
                For iCelda As Integer = 0 To DGridFicheros.SelectedCells.Count - 1
                    L_Valido_para_Visar = True
                Next
                If Not L_Valido_para_Visar Then sMensajeIncidenciasFirmaDigital = "P03) No se ha seleccionado ningún archivo para FIRMAR"
            End If

            If L_Valido_para_Visar = True Then
                ' The fee is rounded to cents before the surcharge and the bounds checks.
                ImporteCalculado = Math.Round(FormContrato.CalcularDIP_Alicante(sTipoFirma), 2)
                'si no es contrato digital ('en Alicante)le sumamos el suplemento de NO DIGITAL
                If Not FormContrato.EsDigital And Not FormContrato.L_ContratoDigitalSica Then ImporteCalculado = ImporteCalculado * G_SuplementoNODigital + ImporteCalculado
                Importe_Final = ImporteCalculado

                If Importe_Final <= 0 Then
                    sMensajeIncidenciasFirmaDigital = "P11) La tarifa del contrato es igual a 0 €. Revise o compruebe los datos del contrato."
                    L_Valido_para_Facturar = False
                End If

                ' Amounts above the configured ceiling are left for manual processing, and the
                ' ceiling value is quoted in the message.
                If Importe_Final > G_MAXIMO_IMPORTE_FACTURAR_AUTOMATIZACION Then
                    sMensajeIncidenciasFirmaDigital = "P12)La tarifa del contrato es superior a " & G_MAXIMO_IMPORTE_FACTURAR_AUTOMATIZACION & " €, el proceso debe ser MANUAL"
                    L_Valido_para_Facturar = False
                End If
            End If

            ' Reset to False outside the If so that, when an earlier gate fails, this flag also
            ' stays False and keeps signing blocked.
            L_Valido_Porcentaje = False
            If L_Valido_para_Visar And L_Valido_para_Facturar Then
                ' Lists every colegiado on the contract with payment method, by-reference flag and
                ' participation percentage.
                SCadena = "Select cFormaPagoDigital,ccolegiado,nombre,cporreferencia ,porcentage from  " &
                    " CONTRATOSCOLEGIADOS,colegiados WHERE ccolegiado=cccolegiado and cncontrato=" & L_ncontrato 'comprobar colegiados para saber su forma de pago
                Com = New SqlClient.SqlCommand(SCadena, cn)
                TablaCol.Load(Com.ExecuteReader)
                For Each FilaCol As DataRow In TablaCol.Rows
                    ' After one colegiado fails a payment check, the remaining rows skip both the
                    ' payment and the percentage checks.
                    If L_Valido_con_fletase And L_Valido_con_PagoReferencia Then
                        'si no es cargo por cuenta bancaria no continuamos con forma de pago automatizable
                        sFormaDePago = ""
                        If Not IsDBNull(FilaCol("cFormaPagoDigital")) Then sFormaDePago = FilaCol("cFormaPagoDigital")
                        ' Treats a literal "NULL" text the same as a missing value.
                        If sFormaDePago = "NULL" Or sFormaDePago = "" Then sFormaDePago = "NO SELECCIONADA"
                        ' The comparison is case-insensitive, and three spellings of bank-account
                        ' charge are accepted.
                        Select Case UCase(sFormaDePago)
                            Case "CARGO EN CUENTA", "CARGO CUENTA", "CARGO CUENTA BANCARIA"
                                'si la forma de pago es por referencia
                                cobroporReferencia = False
                                ' A bank charge is automatable only when cporreferencia is true. A
                                ' null value counts as false.
                                If Not IsDBNull(FilaCol("cporreferencia")) Then cobroporReferencia = FilaCol("cporreferencia")
                                sNombreColegiado = FilaCol("Nombre")
                                If Not cobroporReferencia Then
                                    L_Valido_con_PagoReferencia = False
                                    sMensajeIncidenciasFirmaDigital = "P31) La forma de pago del Colegiado/a " & sNombreColegiado & " NO es COBRO POR REFERENCIA, No permite continuar la automatización."
                                End If
                            Case Else
                                L_Valido_con_fletase = False
                                sMensajeIncidenciasFirmaDigital = "P21) La forma de pago elegida desde la web galvaTorCloud: " & sFormaDePago & " no permite continuar la automatización."
                        End Select

                        'comprobar el porcentaje de participacion del colegiado mayor que 0%
                        If IsNumeric(FilaCol("porcentage")) AndAlso FilaCol("porcentage") > 0 Then L_Valido_Porcentaje = True
                    End If
                Next
                TablaCol = Nothing
                Com = Nothing

                If Not L_Valido_Porcentaje Then sMensajeIncidenciasFirmaDigital = "P32) El porcentaje de al menos un colegiado debe ser mayor que 0 para facturar"
            End If

            'VISAR EL CONTRATO..
            L_Valido_para_Firmar = False
            ' Visa proceeds only when all five gates hold.
            If L_Valido_para_Visar And L_Valido_para_Facturar And L_Valido_con_fletase And L_Valido_con_PagoReferencia And L_Valido_Porcentaje Then L_Valido_para_Firmar = True
            L_resVisado = False
            If L_Valido_para_Firmar = True Then
                ' cokdescarga is ticked before FVISAR_CONTRATO runs, so that call sees it checked.
                FormContrato.cokdescarga.Checked = True
                L_resVisado = FormContrato.FVISAR_CONTRATO()
                If L_resVisado = True Then
                    If sTipoFirma = "VISADO" Then
                        ' For VISADO an empty CodVisado records P52 and leaves L_codVisado
                        ' unchanged. The process still continues, because L_resVisado is True.
                        If FormContrato.CodVisado.Text <> "" Then
                            L_codVisado = Trim(FormContrato.CodVisado.Text)
                        Else
                            sMensajeIncidenciasFirmaDigital = "P52) Ocurrió una incidencia NO se asignó código de visado"
                        End If
                    End If
                End If
                If L_resVisado = False Then sMensajeIncidenciasFirmaDigital = "P51) Ocurrió una incidencia mientas se visaba el contrato"
            End If

            L_Paso_a_facturacion = False
            If L_resVisado = True Then
                ' Invoicing is marked as reached as soon as the visa succeeds, whatever the
                ' outcome of each invoice, so signing follows even when no invoice is created.
                L_Paso_a_facturacion = True
                ' Re-reads the colegiados and also fetches ccolegiadoOficial, which the invoice
                ' needs.
                SCadena = "Select cFormaPagoDigital,ccolegiado,nombre,cporreferencia,ccolegiadoOficial,porcentage from  " &
                    " CONTRATOSCOLEGIADOS,colegiados WHERE ccolegiado=cccolegiado and cncontrato=" & L_ncontrato 'comprobar colegiados para saber su forma de pago
                Com = New SqlClient.SqlCommand(SCadena, cn)
                TablaCol = New Data.DataTable
                TablaCol.Load(Com.ExecuteReader)

                For Each FilaCol As DataRow In TablaCol.Rows
                    'FACTURACION 1 CADA PAGADOR DIFERENTE
                    sFormaDePago = ""
                    If Not IsDBNull(FilaCol("cFormaPagoDigital")) Then sFormaDePago = FilaCol("cFormaPagoDigital")
                    If sFormaDePago = "NULL" Or sFormaDePago = "" Then sFormaDePago = "NO SELECCIONADA"
                    Select Case UCase(sFormaDePago)
                        Case "CARGO EN CUENTA", "CARGO CUENTA", "CARGO CUENTA BANCARIA"
                            'CREAR DECLARACION DE FACTURAS
                            Dim fac(0) As class_Nueva_Factura
                            fac(0) = New class_Nueva_Factura
                            ' The concept line key carries the year of the server date.
                            fac(0).RLinea = "FactVariosCuota" & Year(G_FechaServidor_S) 'rellenamos una linea de concepto de Factura para enviar  luego al pdf
                            fac(0).Concepto = sConcepto
                            fac(0).CuentaContable = sCodTrab
                            fac(0).FormadePago = "Cargo Cuenta Bancaria"
                            fac(0).cColegiado = FilaCol("ccolegiado")
                            fac(0).cColegiadoOficial = FilaCol("ccolegiadoOficial")
                            fac(0).cCliente = 0
                            fac(0).ncontrato = L_ncontrato
                            fac(0).IVA = G_IVA
                            'CALCULAR IMPORTES SEGUN FACTURACION
                            ImporteCalculado = 0

                            If IsNumeric(FilaCol("porcentage")) Then
                                ' Each share is rounded separately, e.g. Importe_Final 120 and
                                ' porcentage 25 give 30.00. Per-colegiado rounding can make the
                                ' shares differ from the total by cents.
                                ImporteCalculado = Math.Round(((Importe_Final * FilaCol("porcentage")) / 100), 2)
                            End If

                            'la tarifa no lleva iva
                            fac(0).IMPORTE = ImporteCalculado
                            'si el porcentaje es igual a 0 no existe importe a facturar
                            If ImporteCalculado > 0 Then
                                ' Each fCrearNuevaFactura result is appended to sOk on its own
                                ' line, and sOk is shown in the final message whether the process
                                ' succeeds or not.
                                sOk = sOk & sDivisor & fCrearNuevaFactura(fac)
                                sDivisor = vbCrLf
                            Else
                                sMensajeIncidenciasFirmaDigital = "P63) Al colegiado " & FilaCol("nombre") & " no se le generó factura, porcentaje participación = 0%"
                            End If
                        Case Else
                            ' A colegiado whose method is not a bank charge gets no invoice. Only
                            ' the message is recorded, and the loop goes on.
                            sMensajeIncidenciasFirmaDigital = "P62) La forma de pago elegida desde la web galvaTorCloud: " & sFormaDePago & " no permite continuar la automatización."
                    End Select
                Next
                TablaCol = Nothing
                Com = Nothing
            End If

            'lanzar ventana de firma si contrato no firmado..
            sFirmados = False
            If L_Paso_a_facturacion Then
                ' Signing runs only after the visa succeeded, and its Boolean result gates every
                ' later stage.
                sFirmados = Firma_de_ELMEVIO()
                If Not sFirmados Then sMensajeIncidenciasFirmaDigital = "P41) Ocurrió una incidencia en la firma de los documentos, revíse si pueden ser firmados"
            End If

            If sFirmados = True Then
                ' Only digital contracts are exported after signing.
                If FormContrato.EsDigital Then FormContrato.ExportarDados_galvaTorCloud()
            End If

            'Avisar por email a los colegiados del contrato
            sMensaje = ""
            If sFirmados = True Then
                ' The query returns one row per colegiado of the contract with this expedient
                ' code, with that colegiado's email.
                SCadena = "SELECT con.codexpediente, c.[e-mail], clasetrabajo,fechacontrato " &
                    "FROM CONTRATOS as con, CONTRATOSCOLEGIADOS as cc, COLEGIADOS as c " &
                    "WHERE cc.CCColegiado=c.CColegiado AND cc.CNContrato=con.NContrato and " &
                    "con.codexpediente=@codexpediente"

                Com = New SqlClient.SqlCommand(SCadena, cn)
                ' A Nothing expedient code is sent as "".
                Com.Parameters.AddWithValue("@codexpediente", If(L_codExpediente, ""))
                TablaCol = New Data.DataTable
                TablaCol.Load(Com.ExecuteReader)
                TablaCol.TableName = "TABLAEMAIL"

                AsuntoCorreo = ""
                Destinario_Correo = ""
                CuerpoCorreo = ""
                sDivisor = ""
                ' Expediente, clasetrabajo and sfechacontrato are overwritten on each row, so the
                ' values from the last row are used. Non-empty emails are joined with commas into
                ' one recipient list.
                For Each Totalfilas As DataRow In TablaCol.Rows
                    Expediente = Totalfilas(0)
                    clasetrabajo = Totalfilas("clasetrabajo")
                    sfechacontrato = Totalfilas("fechacontrato")

                    If Not IsDBNull(Totalfilas(1)) Then
                        If Totalfilas(1) <> "" Then
                            Destinario_Correo = Destinario_Correo & sDivisor & Totalfilas(1)
                            sDivisor = ","
                        End If
                    End If
                Next

                TablaCol = Nothing
                Com = Nothing

                ' The owners line is added to the body only when this returns a non-empty string.
                sPropietario = F_PROPIETARIOS_CONTRATO(L_ncontrato)

                AsuntoCorreo = " Expediente: " & Expediente
                CuerpoCorreo = "Su expediente " & L_codExpediente & _
                    vbCrLf & "Fecha Entrada: " & sfechacontrato & _
                    vbCrLf & "Tipo Trabajo: " & clasetrabajo & vbCrLf

                If sPropietario <> "" Then
                    CuerpoCorreo = CuerpoCorreo & "Propietarios: " & sPropietario & vbCrLf
                End If
                CuerpoCorreo = CuerpoCorreo & "--------"
                CuerpoCorreo = CuerpoCorreo & vbCrLf & "Ha sido Visado/Registrado. Entre en galvatorcloud para su descarga."

                ' Colegios in the Badajoz province get extra download help lines.
                Select Case UCase(G_ProvinciaColegio)
                    Case "BADAJOZ"
                        CuerpoCorreo = CuerpoCorreo & vbCrLf & "--------"
                        CuerpoCorreo = CuerpoCorreo & vbCrLf & "En el siguiente enlace puede descargar la ayuda en detalle de pasos a seguir para la descarga de documentos."
                        CuerpoCorreo = CuerpoCorreo & vbCrLf & "http://203.0.113.10/menu/PASOS_PARA_DESCARGA_GALVATOR.pdf"
                End Select

                sMensaje = FEnviarEmail(Destinario_Correo, AsuntoCorreo, CuerpoCorreo, Adjunto0)
                ' A history entry is published only when FEnviarEmail returns "OK". Any other
                ' result is not shown to the user.
                If sMensaje = "OK" Then
                    SUB_PublicarHistoricoContratos(L_ncontrato, "Aviso Email " & sTipoFirma, "El Colegiado fue informado por email del " & sTipoFirma)
                End If
            End If

            If sFirmados = True Then
                ' For contracts that belong to DORTENO, a modal dialog opens with the contract
                ' form and its visa state before the final message.
                If Pertenece_a_DORTENO(L_ncontrato) Then
                    Dim fForm As New Dorteno
                    fForm.L_ContratoVisado = FormContrato.L_ContratoVisado
                    fForm.CargarGridDorteno(L_ncontrato)
                    fForm.formcontratos = FormContrato

                    fForm.ShowDialog()
                End If

                MsgBox("FIN CORRECTO DE TODOS LOS PROCESOS" & vbCrLf & sOk, MsgBoxStyle.Information, "PROCESO AUTOMATIZADO DE VISADO Y FACTURACIÓN")
                ' Clearing the message on success hides any earlier P52, P62 or P63 message, so
                ' the warning box below does not appear.
                sMensajeIncidenciasFirmaDigital = ""
            End If
            ' On failure the user sees the latest incidence message together with any invoices
            ' already created.
            If sMensajeIncidenciasFirmaDigital <> "" Then
                MsgBox(sMensajeIncidenciasFirmaDigital & vbCrLf & sOk, MsgBoxStyle.Exclamation, "PROCESO AUTOMATIZADO DE VISADO Y FACTURACIÓN")
            End If
            '_____________________________________________________________________________
        Catch ex As Exception
            ' Any exception is logged under code Incidencia-405, and the stages that remain do not
            ' run.
            AlmacenarERROR("Incidencia-405", ex.Message, "fContratos - cmdAutomatizado", True)
        End Try

    End Sub

End Class

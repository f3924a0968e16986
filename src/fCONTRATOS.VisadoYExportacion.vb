Imports System.Data.SqlClient

Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    Public Function FVISAR_CONTRATO() As Boolean
        Dim DEFINITIVO As String
        Dim RESULTADO As Boolean
        RESULTADO = True
        Dim TEXTO As String = ""
        Dim SQL As String
        Dim ESTADO As Boolean = False
        Dim listadoDocumentos As String = ""
        Dim valorCodVisado As String = ""
        Dim NUMERO As Long = 0
        Dim BLOQUEADO As Boolean = False

        Try
            If Almacenar() = False Then GoTo SALIR
            If Cctp.Checked = True Then
                TEXTO = "Visado"
                DEFINITIVO = "VISADO"
            Else
                If cchkRedap.Checked = True Then
                    TEXTO = "Registro"
                    DEFINITIVO = "REGISTRADO"
                End If
            End If

            If TEXTO <> "" Then
                listadoDocumentos = " CodVisado=@CodVisado "
                valorCodVisado = CodVisado.Text
                '(1) CodVisado
                If CodVisado.Text = "" Then
                    Select Case UCase(G_ProvinciaColegio)
                        Case "BURGOS"
                            CodVisado.Text = "V" & Mid(CodExpediente.Text, 2, 11)
                        Case Else
                            SQL = "select vvalori from variables where vnombre='CalculandoCodigoVisado'"
                            NUMERO = LanzarSQL_Long(SQL, "cn")
                            If NUMERO = 0 Then
                                SQL = "UPDATE   variables SET vvalori='1' where vnombre='CalculandoCodigoVisado' and isnull(vvalori,0)=0"
                                BLOQUEADO = (LanzarSQL(SQL, "cn") > 0)
                            End If
                            If BLOQUEADO Then
                                CodVisado.Text = CalcularCodigo("VISADO")
                            Else
                                MsgBox("¡¡¡ ACTUALMENTE HAY OTRO USUARIO VISANDO !!!" & vbCrLf & "Espere unos instantes", MsgBoxStyle.Exclamation)
                                GoTo SALIR
                            End If
                    End Select
                    listadoDocumentos = " CodVisado=@CodVisado "
                    valorCodVisado = CodVisado.Text
                    FechaVisado.Text = G_FechaServidor_S
                    ESTADO = True
                End If
                If TEXTO = "Registro" Then
                    Select Case UCase(G_ProvinciaColegio)
                        Case "NAVARRA", "BADAJOZ", "LEON", "ALICANTE", "CACERES"
                            listadoDocumentos = " CodVisado=NULL "
                            CodVisado.Text = ""
                        Case "BURGOS"
                            listadoDocumentos = " CodVisado=@CodVisado "
                            valorCodVisado = CodExpediente.Text
                            CodVisado.Text = CodExpediente.Text
                        Case Else
                    End Select
                End If
                cmbcEstadoDigital.Text = "VISADO"
                L_CambioEstado = "VISADO"
                Documentacion.Checked = True
                Select Case UCase(G_ProvinciaColegio)
                    Case "GRANADA"
                        L_CambioEstado = DEFINITIVO
                        cmbcEstadoDigital.Text = DEFINITIVO
                    Case "BADAJOZ", "ALICANTE", "NAVARRA", "LEON"
                        cmbcEstadoDigital.Text = DEFINITIVO
                        L_CambioEstado = DEFINITIVO
                    Case "LA RIOJA"
                        cmbcEstadoDigital.Text = DEFINITIVO
                        L_CambioEstado = DEFINITIVO
                    Case Else
                        cmbcEstadoDigital.Text = DEFINITIVO
                        L_CambioEstado = DEFINITIVO
                        cokdescarga.Checked = True
                End Select

                ESTADO = Almacenar()
                If ESTADO = True Then
                    cmdVisado.Visible = False
                    lblVisado.Visible = True
                    Try
                        SQL = "UPDATE CONTRATOS SET visar=1, FechaVisado='" & G_FechaServidor_S & "', " & listadoDocumentos & " WHERE NCONTRATO=" & L_ncontrato
                        Dim MacMb As New SqlCommand()
                        MacMb.Connection = cn
                        MacMb.CommandText = SQL
                        If listadoDocumentos.Contains("@CodVisado") Then MacMb.Parameters.AddWithValue("@CodVisado", valorCodVisado)
                        MacMb.ExecuteNonQuery()

                        Agregar_Movimiento_Contrato(UCase(TEXTO), True, "Exp: " & CodVisado.Text & " Fecha: " & FechaVisado.Text)
                        L_ContratoVisado = True
                    Catch ex As Exception
                        AlmacenarERROR("Incidencia-105-2", ex.Message, "VISAR_CONTRATO", False)
                        RESULTADO = False
                    End Try

                End If
            Else
                MsgBox("(4) Debe marcar el expediente como VISADO o REGISTRO")
            End If
            '/////////////Desbloqueamos el cálculo de código///////////////////
            SQL = "UPDATE   variables SET vvalori=0 where vnombre='CalculandoCodigoVisado'"
            NUMERO = LanzarSQL(SQL, "cn")

        Catch ex As Exception
            AlmacenarERROR("Incidencia-406", ex.Message, "VISAR CONTRATO", False)
            If BLOQUEADO Then LanzarSQL("UPDATE   variables SET vvalori=0 where vnombre='CalculandoCodigoVisado'", "cn")
            RESULTADO = False
        End Try
        Return RESULTADO
SALIR:
    End Function

    Private Sub SUB_ComprobarDorteno()
        Try
            If Pertenece_a_DORTENO(L_ncontrato) Then
                Dim fz As New Dorteno
                fz.L_ContratoVisado = L_ContratoVisado
                fz.CargarGridDorteno(L_ncontrato)
                fz.formcontratos = Me
                fz.ShowDialog()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Mutua")
        End Try
    End Sub

    Private Sub cmdExportar_Click(sender As Object, e As EventArgs) Handles cmdExportar.Click

        ExportarDados_galvaTorCloud()

    End Sub
    Sub ExportarDados_galvaTorCloud()
        Dim STRSQL As String
        Dim DA As New SqlDataAdapter
        Dim DS As New DataSet

        Dim Correcto As Boolean
        Correcto = True
        Dim errinExportacion As String = ""

        Try
            'APERTURA TABLA ORIGEN
            STRSQL = "Select * from contratos where ncontrato = " & L_cncontratoexportacion
            DA = New SqlDataAdapter(STRSQL, cnExtranet)
            DA.Fill(DS, "TABLA_CONTRATOS")

            Dim CB As New SqlCommandBuilder(DA)
            DA.UpdateCommand = CB.GetUpdateCommand

            For Each fil As DataRow In DS.Tables("TABLA_CONTRATOS").Rows
                If CodExpediente.Text <> "" Then fil("CodVisado") = CodExpediente.Text
                If FechaVisado.Text <> "" Then fil("FechaVisado") = FechaVisado.Text
                If L_ContratoVisado = True Then fil("Visar") = 1 Else fil("Visar") = 0
                fil("cctp") = Cctp.Checked
                fil("cchkvo") = cchkvo.Checked
                fil("cchkredap") = cchkRedap.Checked
                If Norma.Text <> "" Then fil("Norma") = Norma.Text

                If cmbcEstadoDigital.Text <> "" Then
                    Dim numestado As Integer
                    numestado = F_EstadoContrato_2(cmbcEstadoDigital.Text)
                    fil("Estado") = F_EstadoCloud_EquivalenciaDigital(numestado)
                    fil("cOkDescarga") = cokdescarga.Checked
                Else
                    errinExportacion = "El estado del contrato no puede estar en BLANCO"
                    Correcto = False
                End If

                fil("superficie") = SUPERFICIE.Text
                fil("volumen") = VOLUMEN.Text
                fil("presupuesto") = PRESUPUESTO.Text
                fil("cnewvia") = CnewVia.Text
                fil("cnewdireccion") = CnewDireccion.Text
                fil("cnewnumero") = CnewNumero.Text
                fil("cnewpiso") = CnewPiso.Text
                fil("cnewpuerta") = CnewPuerta.Text
                fil("cnewescalera") = CnewEscalera.Text
                fil("cnewportal") = CnewPortal.Text
                fil("PROVINCIA") = Provincia.Text
                fil("MUNICIPIO") = Municipio.Text
                fil("CODPOS") = CodPos.Text
                fil("NORMA") = Norma.Text
            Next

            DA.Update(DS, "TABLA_CONTRATOS")
            DA = Nothing
            DS = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-111", ex.Message, "ExportarDados_galvaTorCloud", False)
            Correcto = False
        End Try

        If Correcto = True Then
            Try
                'BURGOS debe exportar a nivel de estadistica
                Dim strtipointprofesional As String = ""
                Dim strtipoobra As String = ""
                Dim strEdifEntreMedianeras As String = ""
                Dim stredifentremasunlado As String = ""
                Dim strE_EdificiosColindantes As String = ""
                Dim valTipoIntervencion As Object = Nothing
                Dim valTipoObra As Object = Nothing

                STRSQL = "Select TipoIntervencionProfesional,TipoObra,EdifEntreMedianeras,EdifEntreMasUnLado,E_EdificiosColindantes from ESTADISTICA where Encontrato = " & L_ncontrato
                Dim macam As New SqlCommand
                Dim datatableEstadistica As New DataTable
                Dim strcomas As String = ""

                macam = New SqlCommand(STRSQL, cn)
                datatableEstadistica.Load(macam.ExecuteReader())

                For Each row As DataRow In datatableEstadistica.Rows
                    If IsDBNull(row("TipoIntervencionProfesional")) = False Then
                        If row("TipoIntervencionProfesional") <> "" Then
                            strtipointprofesional = "TipoIntervencionProfesional = @TipoIntervencionProfesional"
                            valTipoIntervencion = row("TipoIntervencionProfesional")
                            strcomas = ","

                        End If
                    End If

                    If IsDBNull(row("TipoObra")) = False Then
                        If row("TipoObra") <> "" Then
                            strtipoobra = strcomas & "TipoObra = @TipoObra"
                            valTipoObra = row("TipoObra")
                            strcomas = ","
                        End If
                    End If

                    If IsDBNull(row("EdifEntreMedianeras")) = False Then
                        If row("EdifEntreMedianeras") Then
                            strEdifEntreMedianeras = strcomas + "EdifEntreMedianeras = 1"
                        Else
                            strEdifEntreMedianeras = strcomas + "EdifEntreMedianeras = 0"
                        End If
                    End If

                    If strtipointprofesional & strtipoobra & strEdifEntreMedianeras <> "" Then strcomas = ","
                    stredifentremasunlado = strcomas + "EdifEntreMasUnLado = 0"

                    If IsDBNull(row("EdifEntreMasUnLado")) = False Then
                        If row("EdifEntreMasUnLado") Then
                            stredifentremasunlado = strcomas + "EdifEntreMasUnLado = 1"
                        End If
                    End If
                    strcomas = ","

                    If IsDBNull(row("E_EdificiosColindantes")) = False Then
                        If IsNumeric(row("E_EdificiosColindantes")) = True Then
                            strE_EdificiosColindantes = strcomas & "E_EdificiosColindantes =" & row("E_EdificiosColindantes")
                        End If
                    End If
                Next

                datatableEstadistica = Nothing
                macam = Nothing

                Select Case G_ProvinciaColegio_Prefijo

                    Case "AS"
                        'NO HACE FALTA EXPORTAR
                    Case Else
                        'ACTUALIZAR CAMPOS
                        If stredifentremasunlado <> "" Then
                        STRSQL = "update estadistica set " & strtipointprofesional & strtipoobra & strEdifEntreMedianeras & stredifentremasunlado & strE_EdificiosColindantes & " where Encontrato = " & L_cncontratoexportacion
                        Dim macambe As New SqlCommand
                        macambe.Connection = cnExtranet
                        macambe.CommandText = STRSQL
                        If strtipointprofesional <> "" Then macambe.Parameters.AddWithValue("@TipoIntervencionProfesional", valTipoIntervencion)
                        If strtipoobra <> "" Then macambe.Parameters.AddWithValue("@TipoObra", valTipoObra)

                        macambe.ExecuteNonQuery()
                        End If

                End Select
            Catch ex As Exception
                AlmacenarERROR("Incidencia-113", STRSQL & " " & ex.Message, "ExportarDados_galvaTorCloud", False)
                Correcto = False
            End Try
        End If


        If Correcto = True Then
            Try
                'ACTUALIZAR CAMPOS CONTRATOSCOLEGIADOS
                STRSQL = "Select * from CONTRATOSCOLEGIADOS where Cncontrato = " & L_ncontrato
                Dim macam As New SqlCommand
                Dim datatableCONTRATOSCOLEGIADOS As New DataTable
                Dim macam2 As New SqlCommand

                Dim strcCFactColegioPagada As String
                Dim strcCFactAgenciaPagada As String
                Dim strcFormaPagoDigital As String
                Dim strcTablaFactColegio As String
                Dim strcTablaFactAgencia As String
                Dim strcNumFactColegio As String
                Dim strcNumFactAgencia As String
                Dim valFormaPagoDigital As Object = Nothing
                Dim valTablaFactColegio As Object = Nothing
                Dim valTablaFactAgencia As Object = Nothing

                macam = New SqlCommand(STRSQL, cn)
                datatableCONTRATOSCOLEGIADOS.Load(macam.ExecuteReader())
                Dim ColegiadoExtranet As String
                Dim ColegiadoIC2 As String

                For Each row As DataRow In datatableCONTRATOSCOLEGIADOS.Rows

                    ColegiadoIC2 = LanzarSQL_String("Select ccolegiadooficial from colegiados where ccolegiado=" & row("CCCOLEGIADO"), "cn")
                    ColegiadoExtranet = LanzarSQLExtranet_String("select ccolegiado from colegiados where ccolegiadooficial='" & ColegiadoIC2 & "'")
                    If ColegiadoExtranet = "" Then Continue For

                    strcCFactColegioPagada = "cFactColegioPagada = 0"
                    strcCFactAgenciaPagada = ""
                    strcFormaPagoDigital = ""
                    strcTablaFactColegio = ""
                    strcTablaFactAgencia = ""
                    strcNumFactColegio = ""
                    strcNumFactAgencia = ""
                    If IsDBNull(row("cFactColegioPagada")) = False Then
                        If row("cFactColegioPagada") Then
                            strcCFactColegioPagada = "cFactColegioPagada = 1"
                        Else
                            strcCFactColegioPagada = "cFactColegioPagada = 0"
                        End If
                    End If

                    If IsDBNull(row("cFactAgenciaPagada")) = False Then
                        If row("cFactAgenciaPagada") Then
                            strcCFactAgenciaPagada = ",cFactAgenciaPagada = 1"
                        Else
                            strcCFactAgenciaPagada = ",cFactAgenciaPagada = 0"
                        End If
                    End If

                    If IsDBNull(row("cFormaPagoDigital")) = False Then
                        If row("cFormaPagoDigital") <> "" Then
                            strcFormaPagoDigital = ",cFormaPagoDigital = @cFormaPagoDigital"
                            valFormaPagoDigital = row("cFormaPagoDigital")
                        End If
                    End If

                    If IsDBNull(row("cTablaFactColegio")) = False Then
                        If row("cTablaFactColegio") <> "" Then
                            strcTablaFactColegio = ",cTablaFactColegio = @cTablaFactColegio"
                            valTablaFactColegio = row("cTablaFactColegio")
                        End If
                    End If

                    If IsDBNull(row("cTablaFactAgencia")) = False Then
                        If row("cTablaFactAgencia") <> "" Then
                            strcTablaFactAgencia = ",cTablaFactAgencia = @cTablaFactAgencia"
                            valTablaFactAgencia = row("cTablaFactAgencia")
                        End If
                    End If

                    If IsDBNull(row("cNumFactColegio")) = False Then
                        If IsNumeric(row("cNumFactColegio")) = True Then
                            strcNumFactColegio = ",cNumFactColegio = " & row("cNumFactColegio")
                        End If
                    End If

                    If IsDBNull(row("cNumFactAgencia")) = False Then
                        If IsNumeric(row("cNumFactAgencia")) = True Then
                            strcNumFactAgencia = ",cNumFactAgencia = " & row("cNumFactAgencia")
                        End If
                    End If

                    STRSQL = "update CONTRATOSCOLEGIADOS set " & strcCFactColegioPagada & strcCFactAgenciaPagada & strcFormaPagoDigital & strcTablaFactColegio & strcTablaFactAgencia & strcNumFactColegio & strcNumFactAgencia & "  where Cncontrato = " & L_cncontratoexportacion & " AND cCCOLEGIADO=" & ColegiadoExtranet
                    macam2.Connection = cnExtranet
                    macam2.CommandText = STRSQL
                    macam2.Parameters.Clear()
                    If strcFormaPagoDigital <> "" Then macam2.Parameters.AddWithValue("@cFormaPagoDigital", valFormaPagoDigital)
                    If strcTablaFactColegio <> "" Then macam2.Parameters.AddWithValue("@cTablaFactColegio", valTablaFactColegio)
                    If strcTablaFactAgencia <> "" Then macam2.Parameters.AddWithValue("@cTablaFactAgencia", valTablaFactAgencia)

                    macam2.ExecuteNonQuery()
                Next

                datatableCONTRATOSCOLEGIADOS = Nothing
                macam = Nothing
            Catch ex As Exception
                AlmacenarERROR("Incidencia-112", STRSQL & " " & ex.Message, "ExportarDados_galvaTorCloud", False)
                Correcto = False
            End Try

        End If


        If Correcto = True Then
            'ACTUALIZAR CEstadoExportacion=2
            Try
                STRSQL = "UPDATE CONTRATOS SET CEstadoExportacion=2 WHERE NCONTRATO=" & L_ncontrato
                Dim MacMb2 As New SqlCommand()
                MacMb2.Connection = cn
                MacMb2.CommandText = STRSQL
                MacMb2.ExecuteNonQuery()
            Catch ex As Exception
                AlmacenarERROR("Incidencia-136", ex.Message, "ExportarDados_galvaTorCloud", False)
                Correcto = False
            End Try

        End If

        If Correcto = True Then
            Try
                Agregar_Movimiento_Contrato("EXPORTADO WEB", True, "")
                MsgBox("Proceso COMPLETADO correctamente")
            Catch ex As Exception
                AlmacenarERROR("Incidencia-105-1", ex.Message, "VISAR_CONTRATO", False)
            End Try


        End If

        If Correcto = False Then
            MsgBox("Proceso finalizó con incidencias" & vbCrLf & errinExportacion, MsgBoxStyle.Exclamation)
        End If

    End Sub

End Class

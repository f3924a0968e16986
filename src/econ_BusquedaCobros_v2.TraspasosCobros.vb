Imports System.Data.SqlClient

Partial Public Class econ_BusquedaCobros_v2
    Inherits System.Windows.Forms.Form

    Private Sub cmdCobros_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCobros.Click
        econ_CobroSinFactura_v2.ShowDialog()
    End Sub
    Private Sub cmd_buscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_buscar.Click
        BuscarRegistros()
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
    Private Sub COBROSToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim RespuestaCOAAT As String
        Dim RespuestaAGENCIA As String
        Dim RespuestaFUNDACION As String
        RespuestaCOAAT = "COAAT: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave,RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO1'")
        RespuestaAGENCIA = "AGENCIA: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave, RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO2'")
        RespuestaFUNDACION = "FUNDACIÓN: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave, RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO3'")
        MsgBox(RespuestaCOAAT & vbNewLine & vbNewLine & RespuestaAGENCIA & vbNewLine & vbNewLine & RespuestaFUNDACION, MsgBoxStyle.Information)
    End Sub

    Private Function Cambia_Numero_remesa_de_COBROS(ByVal vsql As String) As String
        Dim Lin As DataRow
        Dim strMensaje As String = "Remesa Generada correctamente, Nº "
        Dim NumRemesa As Long
        Dim NumRegistros As Long = 0

        Try
            NumRemesa = LanzarSQL_Long("Select max(RNumRemesa) from remesas", "cn")
            NumRemesa = NumRemesa + 1
            Dim da As SqlDataAdapter
            Dim ds As DataSet
            ds = New DataSet
            da = New SqlDataAdapter(vsql, cn)
            da.Fill(ds, "TABLA")
            Dim sqlCmd As SqlCommandBuilder = New SqlCommandBuilder(da)
            da.UpdateCommand = sqlCmd.GetUpdateCommand()
            For Each Lin In ds.Tables("TABLA").Rows
                Lin.Item("RNUMREMESA") = NumRemesa
                Lin.Item("Rpendiente") = 1
                NumRegistros = NumRegistros + 1
            Next
            da.Update(ds, "TABLA")
        Catch exc As Exception
            AlmacenarERROR("Incidencia-C3", exc.Message, "econ_COBROS", False)
            strMensaje = "Incidencia-C3 al generar Remesa: "
        End Try
        If NumRegistros > 0 Then
            Return strMensaje & " (" & NumRemesa & ")" & vbNewLine & "Cobros procesados " & NumRegistros
        ElseIf strMensaje.StartsWith("Incidencia-C3") Then
            Return strMensaje
        Else
            Return " Ningún COBRO pendiente"
        End If

    End Function
    Private Function Cambia_Numero_remesa_de_COBROS_SINBAJAS(ByVal vsql As String) As String
        Dim MensajeFinal As String
        Dim Lin As DataRow
        Dim strMensaje As String = "Remesa Generada correctamente, Nº "
        Dim hayBajas As Boolean = False
        Dim NumRemesa As Long
        Dim NumRegistros As Long = 0

        Try
            NumRemesa = LanzarSQL_Long("Select max(RNumRemesa) from remesas", "cn")
            NumRemesa = NumRemesa + 1
            Dim da As SqlDataAdapter
            Dim ds As DataSet
            ds = New DataSet
            da = New SqlDataAdapter(vsql, cn)
            da.Fill(ds, "TABLA")
            Dim sqlCmd As SqlCommandBuilder = New SqlCommandBuilder(da)
            da.UpdateCommand = sqlCmd.GetUpdateCommand()
            For Each Lin In ds.Tables("TABLA").Rows
                'Si el registro es por banco saltar encuenta de situacion y noremesar
                If Lin.Item("rorigen") = 0 Then
                    Lin.Item("RNUMREMESA") = NumRemesa
                    Lin.Item("Rpendiente") = 1
                    NumRegistros = NumRegistros + 1
                Else
                    '***Lógica mirando la situacion 
                    If LanzarSQL_String("select situacion from colegiados where ccolegiado=" & Lin.Item("rorigen"), "cn") <> "Baja" And LanzarSQL_String("select noremesar from colegiados where ccolegiado=" & Lin.Item("rorigen"), "cn") <> "True" Then
                        Lin.Item("RNUMREMESA") = NumRemesa
                        Lin.Item("Rpendiente") = 1
                        NumRegistros = NumRegistros + 1
                    Else
                        NotificarBajas(Lin.Item("rorigenoficial"), "COLEGIADOS DE BAJA/SIN REMESAR - NO SE HA CARGADO EN SU CUENTA BANCARIA", Lin.Item("rconcepto1"))
                        hayBajas = True
                    End If
                End If

            Next
            da.Update(ds, "TABLA")
        Catch exc As Exception
            AlmacenarERROR("Incidencia-C3", exc.Message, "econ_COBROS", False)
            strMensaje = "Incidencia-C3 al generar Remesa: "
        End Try
        If NumRegistros > 0 Then
            MensajeFinal = strMensaje & " (" & NumRemesa & ")" & vbNewLine & "Cobros procesados " & NumRegistros
            If hayBajas = True Then
                MensajeFinal = strMensaje & " (" & NumRemesa & ")" & vbNewLine & "Cobros procesados " & NumRegistros & " - HAY COLEGIADOS DE BAJA/SIN REMESAR QUE NO SE REMESARÁ"
            End If
        ElseIf strMensaje.StartsWith("Incidencia-C3") Then
            MensajeFinal = strMensaje
        Else
            MensajeFinal = " Ningún COBRO pendiente"
        End If
        If hayBajas = True Then
            Process.Start(G_HistoricosDiscos & "Remesas\colegiados_Baja.txt")
        End If
        Return MensajeFinal
    End Function
    Public Sub NotificarBajas(ByVal ccolegiadooficial As String, ByVal TXTerror As String, ByVal concepto As String)
        FileOpen(10, G_HistoricosDiscos & "Remesas\colegiados_Baja.txt", OpenMode.Append)
        PrintLine(10, TXTerror & " - Nº Colegiado: " & ccolegiadooficial & " - " & concepto & " - " & Date.Now)
        FileClose(10)
    End Sub
    Private Sub AgregarNuevaRemesaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgregarNuevaRemesaToolStripMenuItem.Click
        FormularioAgregarDevolucionesManuales()
    End Sub

    Public Sub FormularioAgregarDevolucionesManuales()
        econ_DevolucionesManuales.Show()
    End Sub
    Private Sub GestionarRemesasDeDevolucionesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GestionarRemesasDeDevolucionesToolStripMenuItem.Click
        Try
            Process.Start(G_galvatorV2, "REMESAS_TODO " & G_FechaServidor_S)
        Catch ex As Exception
            AlmacenarERROR("Incidencia-168-4", ex.Message, "Acceso a syveZo v2", False)
        End Try
    End Sub

    Private Sub ProcesarDiscosSEPAXMLDeDevolucionesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProcesarDiscosSEPAXMLDeDevolucionesToolStripMenuItem.Click
        Dim frmDevoluciones As Form
        Try
            frmDevoluciones = fDevoluciones
            frmDevoluciones.ShowDialog()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-168-5", ex.Message, "Acceso a syveZo v2", False)
        End Try
    End Sub

    Private Sub FacturasCOAATIESerieFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FacturasNORRAVIASerieFToolStripMenuItem.Click
        Dim Respuesta As String
        Dim Respuesta2 As String

        If G_ProvinciaColegio_Prefijo = "TE" Then
            Respuesta = "COAAT: " & Cambia_Numero_remesa_de_COBROS_SINBAJAS("SELECT * FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO1' AND RLINEA like '%FACTVARIOSCUOTA%'") '=== Para facturar cuotas de colegiación
            Respuesta2 = "COAAT: " & Cambia_Numero_remesa_de_COBROS_SINBAJAS("SELECT * FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO1' AND rtipoorigen='FACTVARIOSCUOTA'")
        Else
            Respuesta = "COAAT: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave,RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO1' AND RLINEA like '%FACTVARIOSCUOTA%'") '=== Para facturar cuotas de colegiación
            Respuesta2 = "COAAT: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave,RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO1' AND rtipoorigen='FACTVARIOSCUOTA'") '=== Para facturar cuotas de colegiación
        End If

        MsgBox(Respuesta & vbNewLine & vbNewLine & Respuesta2, MsgBoxStyle.Information)
    End Sub


    Private Sub FacturasCOAATIESerieSSinIvaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FacturasNORRAVIASerieSSinIvaToolStripMenuItem.Click
        Dim Respuesta As String
        Dim Respuesta2 As String
        If G_ProvinciaColegio_Prefijo = "TE" Then
            Respuesta = "COAAT: " & Cambia_Numero_remesa_de_COBROS_SINBAJAS("SELECT * FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO1' AND RLINEA like '%COAATISS%'")
            Respuesta2 = "COAAT: " & Cambia_Numero_remesa_de_COBROS_SINBAJAS("SELECT * FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO1' AND rtipoorigen='COAATISS'")
        Else
            Respuesta = "COAAT: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave,RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO1' AND RLINEA like '%COAATISS%'")
            Respuesta2 = "COAAT: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave,RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO1' AND rtipoorigen='COAATISS'")
        End If
        MsgBox(Respuesta & vbNewLine & vbNewLine & Respuesta2, MsgBoxStyle.Information)

    End Sub

    Private Sub FacturasCOAATIESerieCCuotasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FacturasNORRAVIASerieCCuotasToolStripMenuItem.Click
        Dim Respuesta As String
        Dim Respuesta2 As String

        If G_ProvinciaColegio_Prefijo = "TE" Then
            Respuesta = "COAAT: " & Cambia_Numero_remesa_de_COBROS_SINBAJAS("SELECT * FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO1' AND RLINEA like '%COAATICC%'") '=== Para facturar cuotas de colegiación
            Respuesta2 = "COAAT: " & Cambia_Numero_remesa_de_COBROS_SINBAJAS("SELECT * FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO1' AND rtipoorigen='COAATICC'")
        Else
            Respuesta = "COAAT: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave,RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO1' AND RLINEA like '%COAATICC%'") '=== Para facturar cuotas de colegiación
            Respuesta2 = "COAAT: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave,RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO1' AND rtipoorigen='COAATICC'")
        End If
        MsgBox(Respuesta & vbNewLine & vbNewLine & Respuesta2, MsgBoxStyle.Information)
    End Sub

    Private Sub reciboscoaatToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reciboscoaatToolStripMenuItem1.Click
        Dim Respuesta As String
        If G_ProvinciaColegio_Prefijo = "TE" Then
            Respuesta = "COAAT: " & Cambia_Numero_remesa_de_COBROS_SINBAJAS("SELECT * FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO1' AND RLINEA like '%RECIBOS_COLEGIO%'")
        Else
            Respuesta = "COAAT: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave,RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO1' AND RLINEA like '%RECIBOS_COLEGIO%'")
        End If
        MsgBox(Respuesta, MsgBoxStyle.Information)
    End Sub

    Private Sub FacturasAGENCIASerieMToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FacturasAGENCIASerieMToolStripMenuItem.Click
        Dim Respuesta As String

        If G_ProvinciaColegio_Prefijo = "TE" Then
            Respuesta = "AGENCIA: " & Cambia_Numero_remesa_de_COBROS_SINBAJAS("SELECT * FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO2' AND RLINEA Like '%FACTMUSAAT%'")
        Else
            Respuesta = "AGENCIA: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave, RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO2' AND RLINEA Like '%FACTMUSAAT%'")
        End If
        MsgBox(Respuesta, MsgBoxStyle.Information)
    End Sub

    Private Sub FacturasAGENCIASerieGToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FacturasAGENCIASerieGToolStripMenuItem.Click
        Dim Respuesta As String

        If G_ProvinciaColegio_Prefijo = "TE" Then
            Respuesta = "AGENCIA: " & Cambia_Numero_remesa_de_COBROS_SINBAJAS("SELECT * FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO2' AND RLINEA Like '%MUSAATGG%'")
        Else
            Respuesta = "AGENCIA: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave, RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO2' AND RLINEA Like '%MUSAATGG%'")
        End If
        MsgBox(Respuesta, MsgBoxStyle.Information)
    End Sub

    Private Sub FacturasAGENCIASeriePCuotasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FacturasAGENCIASeriePCuotasToolStripMenuItem.Click
        Dim Respuesta As String

        If G_ProvinciaColegio_Prefijo = "TE" Then
            Respuesta = "AGENCIA: " & Cambia_Numero_remesa_de_COBROS_SINBAJAS("SELECT * FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO2' AND RLINEA Like '%MUSAATPP%'")
        Else
            Respuesta = "AGENCIA: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave, RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO2' AND RLINEA Like '%MUSAATPP%'")
        End If
        MsgBox(Respuesta, MsgBoxStyle.Information)
    End Sub

    Private Sub RecibosAGENCIAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecibosAGENCIAToolStripMenuItem.Click
        Dim Respuesta As String

        If G_ProvinciaColegio_Prefijo = "TE" Then
            Respuesta = "AGENCIA: " & Cambia_Numero_remesa_de_COBROS_SINBAJAS("SELECT * FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO2' AND RLINEA Like '%RECIBOS_AGENCIA%'")
        Else
            Respuesta = "AGENCIA: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave, RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO2' AND RLINEA Like '%RECIBOS_AGENCIA%'")
        End If
        MsgBox(Respuesta, MsgBoxStyle.Information)
    End Sub

    Private Sub FacturasAGENCIASerieAASISAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FacturasAGENCIASerieAASISAToolStripMenuItem.Click
        Dim Respuesta As String

        If G_ProvinciaColegio_Prefijo = "TE" Then
            Respuesta = "AGENCIA: " & Cambia_Numero_remesa_de_COBROS_SINBAJAS("SELECT * FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO2' AND RLINEA Like '%MUSAATAS%'")
        Else
            Respuesta = "AGENCIA: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave, RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO2' AND RLINEA Like '%MUSAATAS%'")
        End If
        MsgBox(Respuesta, MsgBoxStyle.Information)
    End Sub

    Private Sub FacturasAGENCIASerieEMAPHREToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FacturasAGENCIASerieEMAPHREToolStripMenuItem.Click
        Dim Respuesta As String

        If G_ProvinciaColegio_Prefijo = "TE" Then
            Respuesta = "AGENCIA: " & Cambia_Numero_remesa_de_COBROS_SINBAJAS("SELECT * FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO2' AND RLINEA Like '%MUSAATEE%'")
        Else
            Respuesta = "AGENCIA: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave, RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO2' AND RLINEA Like '%MUSAATEE%'")
        End If
        MsgBox(Respuesta, MsgBoxStyle.Information)
    End Sub

    Private Sub FacturasAGENCIASerieZZURICHToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FacturasAGENCIASerieZZURICHToolStripMenuItem.Click
        Dim Respuesta As String

        If G_ProvinciaColegio_Prefijo = "TE" Then
            Respuesta = "AGENCIA: " & Cambia_Numero_remesa_de_COBROS_SINBAJAS("SELECT * FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO2' AND RLINEA Like '%MUSAATZZ%'")
        Else
            Respuesta = "AGENCIA: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave, RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO2' AND RLINEA Like '%MUSAATZZ%'")
        End If
        MsgBox(Respuesta, MsgBoxStyle.Information)
    End Sub
End Class

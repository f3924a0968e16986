Imports iTextSharp.text
Imports iTextSharp.text.html
Imports iTextSharp.text.pdf

Partial Public Class econ_Contabilidad_v2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds one SQL query in consultafacturas and hands it to crearDiario. Each condition below
    ''' replaces the whole string instead of adding to it, so the last assignment reached is the one
    ''' used, and the order of the blocks decides which filters apply. For the four remittance lines
    ''' the handler also overwrites priv_TablaFacturasReal with the line's name. crearDiario reads
    ''' that value to decide how to read each returned key and how to mark it afterwards.
    ''' </summary>
    Private Sub cmdDiario_Click(sender As Object, e As EventArgs) Handles cmdDiario.Click
        Dim consultafacturas As String
        ' Single quotes are doubled because both dates are pasted between quotes in the SQL text.
        ' The empty-field checks below test the raw finicio and ffin text, not these copies.
        Dim fechainicio As String = finicio.Text.Replace("'", "''")
        Dim fechafin As String = ffin.Text.Replace("'", "''")
        ' The wait cursor is reset on all three exits: the delegation check, the missing-line
        ' message and the normal end.
        Me.Cursor = Cursors.WaitCursor
        ' Nothing is queried until a line is chosen in cboLineaFacturacion; the Else branch only
        ' shows a message.
        If cboLineaFacturacion.Text <> "" Then
            lblMensajesDiario.Text = ""
            lblMensajesDiario.Visible = False
            Me.Refresh()
            ' Invoice lines start from every invoice with FVCcontabilizada=0, whatever its date.
            ' DISTINCT numfact gives one key per invoice, because crearDiario builds one entry per
            ' numfact.
            consultafacturas = "Select distinct numfact from " & priv_TablaFacturasReal & " where FVCcontabilizada=0"
            ' Both dates must be filled for a range; with only one filled, the undated query
            ' stays. The range query replaces the pending filter, so with chkpendientes unchecked
            ' it returns invoices in the range whether or not they are already posted.
            If finicio.Text <> "" And ffin.Text <> "" Then
                consultafacturas = "Select distinct numfact from " & priv_TablaFacturasReal & " where fecha>='" & fechainicio & "' and fecha<='" & fechafin & "'"
                If chkpendientes.Checked = True Then
                    ' Checking chkpendientes puts FVCcontabilizada=0 back on top of the range.
                    consultafacturas = "Select distinct numfact from " & priv_TablaFacturasReal & " where fecha>='" & fechainicio & "' and fecha<='" & fechafin & "' and FVCcontabilizada=0"
                End If
            End If
            ' With the TE prefix the delegation check runs for every line, remittance lines
            ' included, so no query is sent without one of the four codes.
            If variables.G_ProvinciaColegio_Prefijo = "TE" Then
                If txtdelegacion.Text <> "01" And txtdelegacion.Text <> "02" And txtdelegacion.Text <> "03" And txtdelegacion.Text <> "04" Then
                    lblMensajesDiario.Visible = True
                    lblMensajesDiario.Text = "Escriba código delegación: 01-Tenerife; 02-La Palma; 03-La Gomera; 04-El Hierro"
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                ' This replaces any date-range query. Under TE, invoices are picked by the pending
                ' flag, a non-zero importe and a departamento equal to the delegation code, so
                ' finicio, ffin and chkpendientes have no effect.
                consultafacturas = "Select distinct numfact from " & priv_TablaFacturasReal & " where FVCcontabilizada=0 and importe<>0 and departamento='" & txtdelegacion.Text & "'"
                ' Tables whose names start with one of these six prefixes are filtered only by the
                ' pending flag, with no departamento or importe condition. StartsWith is
                ' case-sensitive, so a table name in another case keeps the department filter.
                If priv_TablaFacturasReal.StartsWith("COAATICC") Or priv_TablaFacturasReal.StartsWith("COAATIBB") Or priv_TablaFacturasReal.StartsWith("COAATICR") Or priv_TablaFacturasReal.StartsWith("COAATIBR") Or priv_TablaFacturasReal.StartsWith("RECIBOS_COLEGIO") Or priv_TablaFacturasReal.StartsWith("RECIBOSR_COLEGIO") Then
                    consultafacturas = "Select distinct numfact from " & priv_TablaFacturasReal & " where FVCcontabilizada=0"
                End If
            End If
            ' Remittance queries return distinct rnumremesa values. rcontabilizar=1 marks a
            ' remittance still to be posted, and crearDiario sets it to 0 once posted. Each
            ' priv_Empresa value is tied to one rcuentasalida: COLEGIO1, COLEGIO2 or COLEGIO3.
            ' Without dates the search is limited to rfechapago in the year priv_Ejercicio.
            If cboLineaFacturacion.Text = "Remesas" Then
                If priv_Empresa = "COAAT" Then
                    consultafacturas = "Select distinct rnumremesa from remesas where rcontabilizar=1 and rcuentasalida='COLEGIO1' and RNumRemesa IS NOT NULL and year(rfechapago)=" & priv_Ejercicio
                    ' A full date range drops both the year limit and the pending flag, so
                    ' remittances in the range that are already posted come back too.
                    ' chkpendientes restores rcontabilizar=1.
                    If finicio.Text <> "" And ffin.Text <> "" Then
                        consultafacturas = "Select distinct rnumremesa from remesas where rfechapago>='" & fechainicio & "' and rfechapago<='" & fechafin & "' and rcuentasalida='COLEGIO1' and RNumRemesa IS NOT NULL"
                        If chkpendientes.Checked = True Then
                            consultafacturas = "Select distinct rnumremesa from remesas where rfechapago>='" & fechainicio & "' and rfechapago<='" & fechafin & "' and rcuentasalida='COLEGIO1' and RNumRemesa IS NOT NULL and rcontabilizar=1"
                        End If
                    End If
                    ' Under TE only this COLEGIO1 branch adds a bank filter, and it overrides any
                    ' range. The year query is rebuilt with rcuentacontablebanco starting with 572
                    ' plus the delegation code; for example, code 02 gives LIKE '57202%'.
                    If variables.G_ProvinciaColegio_Prefijo = "TE" Then
                        consultafacturas = "Select distinct rnumremesa from remesas where rcontabilizar=1 and rcuentasalida='COLEGIO1' and RNumRemesa IS NOT NULL and year(rfechapago)=" & priv_Ejercicio & " and rcuentacontablebanco like '572" & txtdelegacion.Text & "%'"
                    End If
                End If
                If priv_Empresa = "AGENCIA" Then
                    consultafacturas = "Select distinct rnumremesa from remesas where rcontabilizar=1 and rcuentasalida='COLEGIO2'  and rnumremesa IS NOT NULL and year(rfechapago)=" & priv_Ejercicio
                    If finicio.Text <> "" And ffin.Text <> "" Then
                        consultafacturas = "Select distinct rnumremesa from remesas where rfechapago>='" & fechainicio & "' and rfechapago<='" & fechafin & "' and rcuentasalida='COLEGIO2' and RNumRemesa IS NOT NULL"
                        If chkpendientes.Checked = True Then
                            consultafacturas = "Select distinct rnumremesa from remesas where rfechapago>='" & fechainicio & "' and rfechapago<='" & fechafin & "' and rcuentasalida='COLEGIO2' and RNumRemesa IS NOT NULL and rcontabilizar=1"
                        End If
                    End If
                End If
                If priv_Empresa = "FUNDACION" Then
                    consultafacturas = "Select distinct rnumremesa from remesas where rcontabilizar=1 and rcuentasalida='COLEGIO3'  and rnumremesa IS NOT NULL and year(rfechapago)=" & priv_Ejercicio
                    If finicio.Text <> "" And ffin.Text <> "" Then
                        consultafacturas = "Select distinct rnumremesa from remesas where rfechapago>='" & fechainicio & "' and rfechapago<='" & fechafin & "' and rcuentasalida='COLEGIO3' and RNumRemesa IS NOT NULL"
                        If chkpendientes.Checked = True Then
                            consultafacturas = "Select distinct rnumremesa from remesas where rfechapago>='" & fechainicio & "' and rfechapago<='" & fechafin & "' and rcuentasalida='COLEGIO3' and RNumRemesa IS NOT NULL and rcontabilizar=1"
                        End If
                    End If
                End If
                ' Set after the query is built, so crearDiario takes each first-column value as an
                ' rnumremesa and marks it with rcontabilizar=0.
                priv_TablaFacturasReal = "Remesas"
            End If
            ' Returns follow the remittance pattern on the return columns: rnumremesadevolucion is
            ' the key, rfechadevolucion sets the year and range, and rcontabilizardevolucion=1 is
            ' the pending flag.
            If cboLineaFacturacion.Text = "Devoluciones" Then
                If priv_Empresa = "COAAT" Then
                    consultafacturas = "Select distinct rnumremesadevolucion from remesas where rcontabilizardevolucion=1 AND rcuentasalida='COLEGIO1' and rnumremesadevolucion IS NOT NULL  and year(rfechadevolucion)=" & priv_Ejercicio
                    If finicio.Text <> "" And ffin.Text <> "" Then
                        consultafacturas = "Select distinct rnumremesadevolucion from remesas where rfechadevolucion>='" & fechainicio & "' and rfechadevolucion<='" & fechafin & "'   AND rcuentasalida='COLEGIO1' and rnumremesadevolucion IS NOT NULL"
                        If chkpendientes.Checked = True Then
                            consultafacturas = "Select distinct rnumremesadevolucion from remesas where rfechadevolucion>='" & fechainicio & "' and rfechadevolucion<='" & fechafin & "'   AND rcuentasalida='COLEGIO1' and rnumremesadevolucion IS NOT NULL and rcontabilizardevolucion=1"
                        End If
                    End If
                    ' This is the same TE override as for remittances: again only for COLEGIO1,
                    ' and again ignoring any date range.
                    If variables.G_ProvinciaColegio_Prefijo = "TE" Then
                        consultafacturas = "Select distinct rnumremesadevolucion from remesas where rcontabilizardevolucion=1 AND rcuentasalida='COLEGIO1' and rnumremesadevolucion IS NOT NULL  and year(rfechadevolucion)=" & priv_Ejercicio & " and rcuentacontablebanco like '572" & txtdelegacion.Text & "%'"
                    End If
                End If
                If priv_Empresa = "AGENCIA" Then
                    consultafacturas = "Select distinct rnumremesadevolucion from remesas where rcontabilizardevolucion=1 AND rcuentasalida='COLEGIO2'  and rnumremesadevolucion IS NOT NULL and year(rfechadevolucion)=" & priv_Ejercicio
                    If finicio.Text <> "" And ffin.Text <> "" Then
                        consultafacturas = "Select distinct rnumremesadevolucion from remesas where rfechadevolucion>='" & fechainicio & "' and rfechadevolucion<='" & fechafin & "'   AND rcuentasalida='COLEGIO2' and rnumremesadevolucion IS NOT NULL"
                        If chkpendientes.Checked = True Then
                            consultafacturas = "Select distinct rnumremesadevolucion from remesas where rfechadevolucion>='" & fechainicio & "' and rfechadevolucion<='" & fechafin & "'   AND rcuentasalida='COLEGIO2' and rnumremesadevolucion IS NOT NULL and  rcontabilizardevolucion=1"
                        End If
                    End If
                End If
                If priv_Empresa = "FUNDACION" Then
                    consultafacturas = "Select distinct rnumremesadevolucion from remesas where rcontabilizardevolucion=1 AND rcuentasalida='COLEGIO3'  and rnumremesadevolucion IS NOT NULL and year(rfechadevolucion)=" & priv_Ejercicio
                    If finicio.Text <> "" And ffin.Text <> "" Then
                        consultafacturas = "Select distinct rnumremesadevolucion from remesas where rfechadevolucion>='" & fechainicio & "' and rfechadevolucion<='" & fechafin & "'   AND rcuentasalida='COLEGIO3' and rnumremesadevolucion IS NOT NULL"
                        If chkpendientes.Checked = True Then
                            consultafacturas = "Select distinct rnumremesadevolucion from remesas where rfechadevolucion>='" & fechainicio & "' and rfechadevolucion<='" & fechafin & "'   AND rcuentasalida='COLEGIO3' and rnumremesadevolucion IS NOT NULL and rcontabilizardevolucion=1"
                        End If
                    End If
                End If
                ' Makes crearDiario look rows up by rnumremesadevolucion, put the agents on the
                ' debit side and put the bank on the credit side.
                priv_TablaFacturasReal = "Devoluciones"
            End If
            ' Collections select whole rows rather than a key column, because crearDiario looks
            ' each one up by its rclave column and posts it as its own entry. Rows of origin
            ' COBRO2 and COBRO3 are joined with UNION. Here the pending flag is
            ' Rcobrocontabilizado=0, the opposite polarity to the remittance flags.
            If cboLineaFacturacion.Text = "Cobros" Then
                If priv_Empresa = "COAAT" Then
                    ' Without dates only paid rows dated up to today are taken. Now.Date is turned
                    ' into text in the current culture's date format before it is placed in the
                    ' query.
                    consultafacturas = "Select * from remesas where RtipoOrigen='COBRO2' and Rcobrocontabilizado=0 and rpagado=1 and rfechapago<='" & Now.Date & "' AND rcuentasalida='COLEGIO1'  and year(rfechapago)=" & priv_Ejercicio & " union Select * from remesas where RtipoOrigen='COBRO3' and Rcobrocontabilizado=0 and rpagado=1 and rfechapago<='" & Now.Date & "' AND rcuentasalida='COLEGIO1'  and year(rfechapago)=" & priv_Ejercicio
                    If finicio.Text <> "" And ffin.Text <> "" Then
                        ' As in the other modes, a full range drops the year limit and the pending
                        ' flag and keeps only rpagado=1.
                        consultafacturas = "Select * from remesas where RtipoOrigen='COBRO2' and rpagado=1 and rfechapago>='" & fechainicio & "' AND rfechapago<='" & fechafin & "' AND rcuentasalida='COLEGIO1' union Select * from remesas where RtipoOrigen='COBRO3' and rpagado=1 and rfechapago>='" & fechainicio & "' AND rfechapago<='" & fechafin & "' AND rcuentasalida='COLEGIO1'"
                        If chkpendientes.Checked = True Then
                            consultafacturas = "Select * from remesas where RtipoOrigen='COBRO2' and rpagado=1 and Rcobrocontabilizado=0 and rfechapago>='" & fechainicio & "' AND rfechapago<='" & fechafin & "' AND rcuentasalida='COLEGIO1' union Select * from remesas where RtipoOrigen='COBRO3' and rpagado=1 and Rcobrocontabilizado=0 and rfechapago>='" & fechainicio & "' AND rfechapago<='" & fechafin & "' AND rcuentasalida='COLEGIO1'"
                        End If
                    End If
                End If
                If priv_Empresa = "AGENCIA" Then
                    consultafacturas = "Select * from remesas where RtipoOrigen='COBRO2' and Rcobrocontabilizado=0 and rpagado=1 and rfechapago<='" & Now.Date & "' AND rcuentasalida='COLEGIO2'  and year(rfechapago)=" & priv_Ejercicio & " union Select * from remesas where RtipoOrigen='COBRO3' and Rcobrocontabilizado=0 and rpagado=1 and rfechapago<='" & Now.Date & "' AND rcuentasalida='COLEGIO2'  and year(rfechapago)=" & priv_Ejercicio
                    If finicio.Text <> "" And ffin.Text <> "" Then
                        consultafacturas = "Select * from remesas where RtipoOrigen='COBRO2'  and rpagado=1 and rfechapago>='" & fechainicio & "' AND rfechapago<='" & fechafin & "' AND rcuentasalida='COLEGIO2' union Select * from remesas where RtipoOrigen='COBRO3'  and rpagado=1 and rfechapago>='" & fechainicio & "' AND rfechapago<='" & fechafin & "' AND rcuentasalida='COLEGIO2'"
                        If chkpendientes.Checked = True Then
                            consultafacturas = "Select * from remesas where RtipoOrigen='COBRO2'  and rpagado=1 and rfechapago>='" & fechainicio & "' AND rfechapago<='" & fechafin & "' AND rcuentasalida='COLEGIO2' union Select * from remesas where RtipoOrigen='COBRO3'  and rpagado=1 and rfechapago>='" & fechainicio & "' AND rfechapago<='" & fechafin & "' AND rcuentasalida='COLEGIO2'"
                            ' When chkpendientes is checked, the nested assignment below runs last
                            ' and is the one used, adding Rcobrocontabilizado=0 as the other
                            ' branches do.
                            If chkpendientes.Checked = True Then
                                consultafacturas = "Select * from remesas where RtipoOrigen='COBRO2'  and rpagado=1 and Rcobrocontabilizado=0  and rfechapago>='" & fechainicio & "' AND rfechapago<='" & fechafin & "' AND rcuentasalida='COLEGIO2' union Select * from remesas where RtipoOrigen='COBRO3'  and rpagado=1 and Rcobrocontabilizado=0  and rfechapago>='" & fechainicio & "' AND rfechapago<='" & fechafin & "' AND rcuentasalida='COLEGIO2'"
                            End If
                        End If
                    End If
                End If
                If priv_Empresa = "FUNDACION" Then
                    consultafacturas = "Select * from remesas where RtipoOrigen='COBRO2' and Rcobrocontabilizado=0 and rpagado=1 and rfechapago<='" & Now.Date & "' AND rcuentasalida='COLEGIO3'  and year(rfechapago)=" & priv_Ejercicio & " union Select * from remesas where RtipoOrigen='COBRO3' and Rcobrocontabilizado=0 and rpagado=1 and rfechapago<='" & Now.Date & "' AND rcuentasalida='COLEGIO3'  and year(rfechapago)=" & priv_Ejercicio
                    If finicio.Text <> "" And ffin.Text <> "" Then
                        consultafacturas = "Select * from remesas where RtipoOrigen='COBRO2'  and rpagado=1 and rfechapago>='" & fechainicio & "' AND rfechapago<='" & fechafin & "' AND rcuentasalida='COLEGIO3' union Select * from remesas where RtipoOrigen='COBRO3'  and rpagado=1 and rfechapago>='" & fechainicio & "' AND rfechapago<='" & fechafin & "' AND rcuentasalida='COLEGIO3'"
                        If chkpendientes.Checked = True Then
                            consultafacturas = "Select * from remesas where RtipoOrigen='COBRO2'  and rpagado=1 and Rcobrocontabilizado=0 and rfechapago>='" & fechainicio & "' AND rfechapago<='" & fechafin & "' AND rcuentasalida='COLEGIO3' union Select * from remesas where RtipoOrigen='COBRO3'  and rpagado=1 and Rcobrocontabilizado=0 and rfechapago>='" & fechainicio & "' AND rfechapago<='" & fechafin & "' AND rcuentasalida='COLEGIO3'"
                        End If
                    End If
                End If
                ' Makes crearDiario read Clave("rclave") instead of the first column and mark each
                ' row with Rcobrocontabilizado=1.
                priv_TablaFacturasReal = "Cobros"
            End If
            ' Transfers are grouped by rcctransferencia: each distinct value becomes one entry
            ' holding every TRANSFERENCIA row that shares it. Like collections, they require
            ' rpagado=1 and, without dates, Rcobrocontabilizado=0 and a payment date up to today.
            If cboLineaFacturacion.Text = "Transferencias" Then
                If priv_Empresa = "COAAT" Then
                    consultafacturas = "Select  distinct rcctransferencia from remesas where RtipoOrigen='TRANSFERENCIA' and Rcobrocontabilizado=0 and rpagado=1 and rfechapago<='" & Now.Date & "' AND rcuentasalida='COLEGIO1' and rcctransferencia IS NOT NULL  and year(rfechapago)=" & priv_Ejercicio
                    If finicio.Text <> "" And ffin.Text <> "" Then
                        consultafacturas = "Select  distinct rcctransferencia from remesas where RtipoOrigen='TRANSFERENCIA'  and rpagado=1 and rfechapago>='" & fechainicio & "' AND rfechapago<='" & fechafin & "' AND rcuentasalida='COLEGIO1' and rcctransferencia IS NOT NULL"
                        If chkpendientes.Checked = True Then
                            consultafacturas = "Select  distinct rcctransferencia from remesas where RtipoOrigen='TRANSFERENCIA'  and rpagado=1 and Rcobrocontabilizado=0 and rfechapago>='" & fechainicio & "' AND rfechapago<='" & fechafin & "' AND rcuentasalida='COLEGIO1' and rcctransferencia IS NOT NULL"
                        End If
                    End If
                End If
                If priv_Empresa = "AGENCIA" Then
                    consultafacturas = "Select distinct rcctransferencia from remesas where RtipoOrigen='TRANSFERENCIA' and Rcobrocontabilizado=0 and rpagado=1 and rfechapago<='" & Now.Date & "' AND rcuentasalida='COLEGIO2' and rcctransferencia IS NOT NULL  and year(rfechapago)=" & priv_Ejercicio
                    If finicio.Text <> "" And ffin.Text <> "" Then
                        consultafacturas = "Select  distinct rcctransferencia from remesas where RtipoOrigen='TRANSFERENCIA'  and rpagado=1 and rfechapago>='" & fechainicio & "' AND rfechapago<='" & fechafin & "' AND rcuentasalida='COLEGIO2' and rcctransferencia IS NOT NULL"
                        If chkpendientes.Checked = True Then
                            consultafacturas = "Select  distinct rcctransferencia from remesas where RtipoOrigen='TRANSFERENCIA'  and rpagado=1 and Rcobrocontabilizado=0  and rfechapago>='" & fechainicio & "' AND rfechapago<='" & fechafin & "' AND rcuentasalida='COLEGIO2' and rcctransferencia IS NOT NULL"
                        End If
                    End If
                End If
                If priv_Empresa = "FUNDACION" Then
                    consultafacturas = "Select distinct rcctransferencia from remesas where RtipoOrigen='TRANSFERENCIA' and Rcobrocontabilizado=0 and rpagado=1 and rfechapago<='" & Now.Date & "' AND rcuentasalida='COLEGIO3' and rcctransferencia IS NOT NULL  and year(rfechapago)=" & priv_Ejercicio
                    If finicio.Text <> "" And ffin.Text <> "" Then
                        consultafacturas = "Select  distinct rcctransferencia from remesas where RtipoOrigen='TRANSFERENCIA'  and rpagado=1 and rfechapago>='" & fechainicio & "' AND rfechapago<='" & fechafin & "' AND rcuentasalida='COLEGIO3' and rcctransferencia IS NOT NULL"
                        If chkpendientes.Checked = True Then
                            consultafacturas = "Select  distinct rcctransferencia from remesas where RtipoOrigen='TRANSFERENCIA'  and rpagado=1 and Rcobrocontabilizado=0 and rfechapago>='" & fechainicio & "' AND rfechapago<='" & fechafin & "' AND rcuentasalida='COLEGIO3' and rcctransferencia IS NOT NULL"
                        End If
                    End If
                End If
                ' crearDiario also filters its lookup and its mark by rtipoorigen='TRANSFERENCIA',
                ' so only transfer rows with this key are posted and flagged.
                priv_TablaFacturasReal = "Transferencias"
            End If
            ' The query from the last assignment reached is passed on; crearDiario sets the result
            ' message.
            crearDiario(consultafacturas)
        Else
            ' The label is set before Refresh so the message shows while the handler is still
            ' running.
            lblMensajesDiario.Text = "Seleccione una linea para contabilizar"
            lblMensajesDiario.Visible = True
            Me.Refresh()
        End If
        Me.Cursor = Cursors.Default
    End Sub

End Class

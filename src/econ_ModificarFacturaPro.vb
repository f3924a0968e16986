' Loads one issued invoice into an edit form, lets the user change up to five fee lines, the IVA
' and IRPF percentages and the paid flag, and writes them back to the invoice table. Mostrar must
' be called first: it runs the caller's query on the shared connection cn, keeps the invoice key,
' number and table in form fields, fills the five concept and amount boxes, and ends by calling
' Recalcular. Recalcular turns the amount boxes into a subtotal and a total after IVA and IRPF,
' and enables or disables the save button. btn_guardar_Click rereads the same boxes and updates
' the row whose fvpclave equals the stored key.
Imports System.Data.SqlClient

Public Class econ_ModificarFacturaPro
    Dim F_Cliente_Nombre As String
    Dim F_Cliente_Codigo As String
    Dim F_Factura_Numero As String
    ''' <summary>
    ''' Internal invoice key read from FVPclave. Mostrar matches it against remesas.rclavefactura,
    ''' and btn_guardar_Click puts it in the UPDATE's WHERE.
    ''' </summary>
    Dim F_Factura_NumeroPro As String
    ''' <summary>
    ''' Table passed to Mostrar. It is matched against remesas.rlinea and names the table in the
    ''' UPDATE.
    ''' </summary>
    Dim F_Tabla_Factura As String
    Dim F_Factura_FormaPago As String
    Dim F_Factura_Contabilizado As Boolean
    Dim F_Factura_Pendiente_Remesar As Boolean

    Dim F_RECEPTOR_Colegiado As Long
    Dim F_RECEPTOR_Cliente As Long
    Dim F_RECEPTOR_CCC As String

    Dim F_Modificado_FormaPago As String = ""
    Dim F_Guardar_FormaPago As Boolean = True
    ''' <summary>
    ''' The save runs the UPDATE only while this is True; otherwise it reports that an amount change
    ''' cannot be saved.
    ''' </summary>
    Dim F_Guardar_Importe As Boolean = True

    ''' <summary>
    ''' Focus returns to the total box each time the form becomes active.
    ''' </summary>
    Private Sub econ_ModificarFacturaPro_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.TEXTTOTAL.Focus()
    End Sub

    ''' <summary>
    ''' The form is disposed on close, so an instance cannot be shown again once closed.
    ''' </summary>
    Private Sub econ_ModificarFacturaPro_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' The query must return every column read below. Each returned row overwrites the fields and
    ''' boxes, so with several rows the form shows the last one. Any exception while reading is
    ''' logged through AlmacenarERROR, and the method still goes on to Recalcular and the labels.
    ''' </summary>
    Public Sub Mostrar(ByVal query As String, ByVal codigo As String, ByVal nombre As String, ByVal Tabla As String)

        Dim NumFila As Integer = 0

        F_Cliente_Nombre = nombre
        F_Cliente_Codigo = codigo
        F_Tabla_Factura = Tabla
        Dim importe As Double = 0

        Dim tlectura As New DataTable
        Try
            Dim comando As New SqlCommand(query, cn)  'Leemos de la tabla
            tlectura = New DataTable

            tlectura.Load(comando.ExecuteReader)
            tlectura.TableName = "TABLALECTURA"
            Dim importe1 As Double
            Dim importe2 As Double
            Dim importe3 As Double
            Dim importe4 As Double
            Dim importe5 As Double
            Dim Factura_Pagada
            For Each row As DataRow In tlectura.Rows

                F_Factura_NumeroPro = row("FVPclave")  ' Numero interno de la tabla de facturas emitidas 

                If Not IsDBNull(row("CodColegiado")) Then
                    If row("CodColegiado") <> 0 Then
                        F_RECEPTOR_Colegiado = row("CodColegiado")
                        F_RECEPTOR_Cliente = 0
                    End If
                End If

                ' A null pagado counts as unpaid, which sends the invoice to the remittance check
                ' below.
                If Not IsDBNull(row("pagado")) Then Factura_Pagada = row("pagado") Else Factura_Pagada = False
                F_Factura_Numero = row("NumFact")

                'Muestro si esta pagada 
                If Factura_Pagada Then
                    Me.chkPagado.Checked = True
                Else
                    Factura_Pagada = False

                    ' An unpaid invoice can still show as paid through its remittances. Rows for
                    ' this table and invoice key are scanned, the flag takes each non-null rpagado
                    ' in turn, and the first False stops the scan. With rpagado True, True the box
                    ' is checked; with True, False or with no rows it stays unchecked.
                    Dim S_Remesa3 As String = "Select rpagado from remesas where rlinea=@rlinea and rclavefactura=@rclavefactura"
                    Dim com3 As New SqlCommand(S_Remesa3, cn)  'Leemos de la tabla
                    com3.Parameters.AddWithValue("@rlinea", If(Tabla, ""))
                    com3.Parameters.AddWithValue("@rclavefactura", If(F_Factura_NumeroPro, ""))

                    Dim t3 As New DataTable

                    t3.Load(com3.ExecuteReader)
                    For Each row3 As DataRow In t3.Rows

                        If Not IsDBNull(row3(0)) Then
                            Factura_Pagada = row3(0)
                            If Factura_Pagada = False Then
                                Exit For
                            End If
                        End If

                    Next
                    t3 = Nothing
                    com3 = Nothing

                    Me.chkPagado.Checked = Factura_Pagada
                End If

                If Not IsDBNull(row("FVPFormaPago")) Then
                    F_Factura_FormaPago = row("FVPFormaPago")
                Else
                    F_Factura_FormaPago = ""
                End If

                ' Contabilizadad o no 

                F_Factura_Contabilizado = row("FVPcontabilizada")

                ' The save compares this exact label text to decide whether to warn, so both
                ' strings must stay in step.
                If F_Factura_Contabilizado = True Then
                    LBLCONTABILIZADA.Text = "Contabilizada"
                Else
                    LBLCONTABILIZADA.Text = "NO Contabilizada"
                End If
                iva.Text = row("IVA")
                irpf.Text = row("IRPF")
                ' PARA N CONCEPTOS
                'Muestro concepto 1 y la cantidad 1 (que sumaremos al total general)
                If Not IsDBNull(row("flcantidadhonorarios1")) Then
                    ' A null amount leaves the concept empty and puts 0 in the amount box.
                    ' Recalcular adds nothing for it, and the save writes it back as NULL. NumFila
                    ' counts only the non-null lines.
                    importe1 = row("flcantidadhonorarios1")
                    txtClaveFactura1.Text = row("FVpclave")
                    tc1_1.Text = row("flconceptoshonorarios1")
                    tc1_2.Text = ""
                    tc1_3.Text = row("flcantidadhonorarios1")
                    NumFila = NumFila + 1
                Else
                    tc1_1.Text = ""

                    tc1_3.Text = 0
                    importe1 = 0
                End If

                'Muestro concepto 2 y la cantidad 2 (que sumaremos al total general)
                If Not IsDBNull(row("flcantidadhonorarios2")) Then
                    importe2 = row("flcantidadhonorarios2")
                    txtClaveFactura2.Text = row("FVpclave")
                    tc2_1.Text = row("flconceptoshonorarios2")
                    tc2_2.Text = ""
                    tc2_3.Text = row("flcantidadhonorarios2")
                    NumFila = NumFila + 1
                Else
                    tc2_1.Text = ""

                    tc2_3.Text = 0
                    importe2 = 0
                End If

                'Muestro concepto 3 y la cantidad 3 (que sumaremos al total general)
                If Not IsDBNull(row("flcantidadhonorarios3")) Then
                    importe3 = row("flcantidadhonorarios3")
                    txtClaveFactura3.Text = row("FVpclave")
                    tc3_1.Text = row("flconceptoshonorarios3")
                    tc3_2.Text = ""
                    tc3_3.Text = row("flcantidadhonorarios3")
                    NumFila = NumFila + 1
                Else
                    tc3_1.Text = ""

                    tc3_3.Text = 0
                    importe3 = 0
                End If

                'Muestro concepto 4 y la cantidad 4 (que sumaremos al total general)
                If Not IsDBNull(row("flcantidadhonorarios4")) Then
                    importe4 = row("flcantidadhonorarios4")
                    txtClaveFactura4.Text = row("FVpclave")
                    tc4_1.Text = row("flconceptoshonorarios4")
                    tc4_2.Text = ""
                    tc4_3.Text = row("flcantidadhonorarios4")
                    NumFila = NumFila + 1
                Else
                    tc4_1.Text = ""

                    tc4_3.Text = 0
                    importe4 = 0
                End If

                'Muestro concepto 5 y la cantidad 5 (que sumaremos al total general)
                If Not IsDBNull(row("flcantidadhonorarios5")) Then
                    importe5 = row("flcantidadhonorarios5")
                    txtClaveFactura5.Text = row("FVpclave")
                    tc5_1.Text = row("flconceptoshonorarios5")
                    tc5_2.Text = ""
                    tc5_3.Text = row("flcantidadhonorarios5")
                    NumFila = NumFila + 1
                Else

                    tc5_1.Text = ""

                    tc5_3.Text = 0
                    importe5 = 0
                End If

            Next

            ' Calculo el total de la factura 
            Dim TOTAL As Double
            TOTAL = importe1 + importe2 + importe3 + importe4 + importe5

            Dim PONIVA As Control = Me.Controls("iva")
            Dim PONERPF As Control = Me.Controls("irpf")
            Dim ImporteS As String
            ImporteS = Replace(CStr(TOTAL), ".", ",")
            Dim IVAS As String = iva.Text
            Dim IRPFS As String = irpf.Text
            ' The taxes are percentages of the subtotal. For example, lines of 100 and 50 with IVA
            ' 21 and IRPF 15 give 150 + 31.5 - 22.5 = 159.
            Dim NEWTOTAL As Double = TOTAL + ((TOTAL * CDbl(IVAS)) / 100) - ((TOTAL * CDbl(IRPFS)) / 100)

            ' Recalcular, called after the Try, overwrites both boxes from the current box
            ' contents, and those are the figures the form ends up showing.
            TEXTTOTAL.Text = Format(NEWTOTAL, "##,##0.00")
            txtsubtotal.Text = Format(TOTAL, "##,##0.00")

            IVAS = Format(iva.Text, "##,##0.00")
            IRPFS = Format(irpf.Text, "##,##0.00")

            ' Libero variables 
            tlectura = Nothing
            comando = Nothing


        Catch ex As Exception
            AlmacenarERROR("Incidencia-76", query & " " & Err.Description, "MODIFICARFACTURApRO-Mostrar", False)
        End Try

        ' Calculo de conceptos 

        Recalcular()

        Me.LBLFACTURA.Text = "Nº Factura " & Me.F_Factura_Numero
        Me.LBLCLIENTE.Text = "(" & Me.F_Cliente_Codigo & ") " & Me.F_Cliente_Nombre


        MostrarConceptos(NumFila)
    End Sub
    Private Sub MostrarConceptos(ByVal numConceptos As Integer)
        ' 20171214 NO permito modificar los conceptos 

    End Sub
    ''' <summary>
    ''' This only refreshes the totals; nothing is written to the database.
    ''' </summary>
    Private Sub cmdCalculoAcreditado_CuentaContable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRecalcular.Click
        Recalcular()

    End Sub
    ''' <summary>
    ''' Reads tc1_3 to tc5_3 by name from the form's own Controls collection, so those boxes must
    ''' sit directly on the form. IVA and IRPF count as 0 when empty. Non-numeric text in them makes
    ''' CDbl throw, and this method does not catch that.
    ''' </summary>
    Private Sub Recalcular()
        ' Recalculo  sin mensaje
        ' Coloco el importe segun la introduccion del usuario 201708125
        Dim TotalI As Double = 0
        Dim importe As Double = 0
        Dim PonIVA As Double
        Dim PonIRPF As Double
        Dim Importe1 As String
        Dim IVA1 As String
        Dim IRPF1 As String
        Dim totalFin As Double

        Dim cajaimporte As Control
        Dim cajaIVA As Control
        Dim cajaIRPF As Control
        Dim cajaTOTAL As Control
        For i = 1 To 5
            cajaimporte = Me.Controls("tc" & i & "_3")
            cajaIVA = Me.Controls("iva")
            cajaIRPF = Me.Controls("irpf")
            cajaTOTAL = Me.Controls("texttotal")

            ' Dots become commas before parsing. With a comma decimal separator, this makes "50.5"
            ' and "50,5" read as the same amount.
            Importe1 = Replace(cajaimporte.Text, ".", ",")
            IVA1 = Replace(iva.Text, ".", ",")
            IRPF1 = Replace(irpf.Text, ".", ",")

            ' Empty or "0" boxes add nothing. Any other text that cannot be read as a number stops
            ' the calculation and disables saving.
            If cajaimporte.Text <> "" And cajaimporte.Text <> "0" Then
                If Not IsNumeric(Importe1) Then
                    btn_guardar.Enabled = False
                    Exit Sub
                End If
                importe = CDbl(Importe1) + importe
            End If
            If cajaIVA.Text <> "" Then
                PonIVA = CDbl(IVA1)
            End If
            If cajaIRPF.Text <> "" Then
                PonIRPF = CDbl(IRPF1)
            End If
        Next
        ' permito poner 0 sino no da la opción No siempre hay un concepto en una factura 
        TotalI = importe + (importe * PonIVA / 100) - (importe * PonIRPF / 100)
        ' Example: amounts 100, 0, empty, 50.5 and empty, with IVA 21 and IRPF 15. The subtotal is
        ' 150.5 and the total is 150.5 + 31.605 - 22.575 = 159.53, both shown with two decimals.
        TEXTTOTAL.Text = Format(TotalI, "##,##0.00")
        txtsubtotal.Text = Format(importe, "##,##0.00")
        ' Reaching this point means every amount parsed, so saving is allowed again.
        btn_guardar.Enabled = True

    End Sub
    Private Sub LBLTOTAL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub btn_guardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_guardar.Click
        Try

            ' This is only a warning; the save still goes ahead for a posted invoice.
            If Me.LBLCONTABILIZADA.Text = "Contabilizada" Then MsgBox("La factura ya está contabilizada recuerda modificar el asiento")

            Dim newimporte As Double = 0

            lblMensajes.Text = ""

            ' Recalculamos el nuevo total 


            Dim conceptol1 As String
            Dim conceptol2 As String
            Dim conceptol3 As String
            Dim conceptol4 As String
            Dim conceptol5 As String

            Dim honorariol1 As String
            Dim honorariol2 As String
            Dim honorariol3 As String
            Dim honorariol4 As String
            Dim honorariol5 As String
            Dim Hv As Double

            honorariol1 = Replace(Me.tc1_3.Text, ".", ",")
            honorariol2 = Replace(Me.tc2_3.Text, ".", ",")
            honorariol3 = Replace(Me.tc3_3.Text, ".", ",")
            honorariol4 = Replace(Me.tc4_3.Text, ".", ",")
            honorariol5 = Replace(Me.tc5_3.Text, ".", ",")

            ' Conceptos tal como los ha escrito el usuario 
            conceptol1 = Me.tc1_1.Text
            conceptol2 = Me.tc2_1.Text
            conceptol3 = Me.tc3_1.Text
            conceptol4 = Me.tc4_1.Text
            conceptol5 = Me.tc5_1.Text

            ' Hv is the sum before IVA and IRPF, and it becomes IMPORTE. An empty amount box makes
            ' CDbl throw, which ends the save in the Catch with "Error al guardar".
            Hv = CDbl(honorariol1) + CDbl(honorariol2) + CDbl(honorariol3) + CDbl(honorariol4) + CDbl(honorariol5)

            Dim IVA As String
            Dim IRPF As String


            IVA = Replace(Me.iva.Text, ".", ",")
            IRPF = Replace(Me.irpf.Text, ".", ",")
            ' Empty percentages are saved as 0.
            If IRPF = "" Then IRPF = 0
            If IVA = "" Then IVA = 0

            ' A line whose amount box holds exactly "0" or nothing is stored with both its amount
            ' and concept as NULL, the same way Mostrar shows null lines. Text such as "0,00" or
            ' "0.0" does not match this test, so it is saved as 0 together with its concept.
            Dim hv2 As String = Replace(honorariol1, ",", ".")
            If hv2 = "0" Or hv2 = "" Then
                hv2 = "NULL"
                conceptol1 = Nothing
            End If
            Dim hv22 As String = Replace(honorariol2, ",", ".")
            If hv22 = "0" Or hv22 = "" Then
                hv22 = "NULL"
                conceptol2 = Nothing
            End If
            Dim hv3 As String = Replace(honorariol3, ",", ".")
            If hv3 = "0" Or hv3 = "" Then
                hv3 = "NULL"
                conceptol3 = Nothing
            End If
            Dim hv4 As String = Replace(honorariol4, ",", ".")
            If hv4 = "0" Or hv4 = "" Then
                hv4 = "NULL"
                conceptol4 = Nothing
            End If
            Dim hv5 As String = Replace(honorariol5, ",", ".")
            If hv5 = "0" Or hv5 = "" Then
                hv5 = "NULL"
                conceptol5 = Nothing
            End If

            ' The paid state goes into the SQL text as 1 or 0, not as a parameter.
            Dim pagado As Double
            If Me.chkPagado.Checked = True Then
                pagado = 1
            Else
                pagado = 0

            End If
            If F_Guardar_Importe = True Then
                ' irpf and irpf_VI both receive the same IRPF value. The table name and the key
                ' come from fields set by Mostrar.
                Dim S_CadenaSQL As String = "UPDATE " & Me.F_Tabla_Factura & " SET " &
                                            "IMPORTE=@importe, " &
                                            "IVA=@iva, " &
                                            "irpf=@irpf, " &
                                            "irpf_VI=@irpf, " &
                                             "flcantidadhonorarios1=@h1" &
                                            ",flcantidadhonorarios2=@h2, " &
                                            "flcantidadhonorarios3=@h3, " &
                                            "flcantidadhonorarios4=@h4" &
                                            ", flcantidadhonorarios5=@h5, " &
                                            "pagado=" & pagado &
                                            ", FLConceptosHonorarios1=@c1,FLConceptosHonorarios2=@c2, FLConceptosHonorarios3=@c3,FLConceptosHonorarios4=@c4, FLConceptosHonorarios5=@c5" &
                                            " WHERE fvpclave = " & F_Factura_NumeroPro

                Dim comando As New SqlCommand(S_CadenaSQL, cn)
                comando.Parameters.AddWithValue("@importe", Hv)
                comando.Parameters.AddWithValue("@iva", CDbl(IVA))
                comando.Parameters.AddWithValue("@irpf", CDbl(IRPF))
                ' The "NULL" marker set above chooses DBNull; otherwise the amount is parsed from
                ' its comma form.
                comando.Parameters.AddWithValue("@h1", If(hv2 = "NULL", CObj(DBNull.Value), CObj(CDbl(honorariol1))))
                comando.Parameters.AddWithValue("@h2", If(hv22 = "NULL", CObj(DBNull.Value), CObj(CDbl(honorariol2))))
                comando.Parameters.AddWithValue("@h3", If(hv3 = "NULL", CObj(DBNull.Value), CObj(CDbl(honorariol3))))
                comando.Parameters.AddWithValue("@h4", If(hv4 = "NULL", CObj(DBNull.Value), CObj(CDbl(honorariol4))))
                comando.Parameters.AddWithValue("@h5", If(hv5 = "NULL", CObj(DBNull.Value), CObj(CDbl(honorariol5))))
                comando.Parameters.AddWithValue("@c1", If(conceptol1 Is Nothing, CObj(DBNull.Value), CObj(conceptol1)))
                comando.Parameters.AddWithValue("@c2", If(conceptol2 Is Nothing, CObj(DBNull.Value), CObj(conceptol2)))
                comando.Parameters.AddWithValue("@c3", If(conceptol3 Is Nothing, CObj(DBNull.Value), CObj(conceptol3)))
                comando.Parameters.AddWithValue("@c4", If(conceptol4 Is Nothing, CObj(DBNull.Value), CObj(conceptol4)))
                comando.Parameters.AddWithValue("@c5", If(conceptol5 Is Nothing, CObj(DBNull.Value), CObj(conceptol5)))

                ' When no row is affected, for example when no row has that key, the result is
                ' reported the same way as an error.
                If comando.ExecuteNonQuery() > 0 Then lblMensajes.Text = "Guardado Correctamente" Else lblMensajes.Text = "Error al guardar"
                comando = Nothing
            Else
                lblMensajes.Text = "NO se puede guardar un cambio de importe"
            End If

        Catch ex As Exception
            lblMensajes.Text = "Error al guardar"
            AlmacenarERROR("Incidencia-76", Err.Description, "MODIFICARFACTURApRO-Mostrar", False)
        End Try
        ' The message shows whatever the outcome. Recalcular then refreshes the totals from the
        ' boxes, which also re-enables or disables saving.
        Me.lblMensajes.Visible = True
        Recalcular()

    End Sub

    ''' <summary>
    ''' Changing only the paid flag re-enables saving, even after Recalcular disabled it because of
    ''' an unreadable amount.
    ''' </summary>
    Private Sub chkPagado_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkPagado.CheckedChanged
        btn_guardar.Enabled = True
    End Sub
End Class

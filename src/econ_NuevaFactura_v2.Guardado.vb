' Saves a new invoice from the form and drives the small handlers around it. The save handler
' first runs every validation, each of which can only clear salir. It then writes one invoice row
' per concept line, plus an optional zero-amount row for the general description, through a
' SqlDataAdapter. After that it writes one Remesas row per instalment through a second adapter.
' The other handlers keep priv_codCliente, priv_codColegiado, priv_Empresa, priv_Ejercicio and the
' total label in step, and these values are what the save reads. Printing relies on
' priv_NumFactura, which is only set by a save.
Partial Public Class econ_NuevaFactura_v2
    Inherits System.Windows.Forms.Form

    ''Proceso de guardado de una nueva con datos introducidos
    Private Sub cmdGuardarFactura_Click(sender As System.Object, e As System.EventArgs) Handles cmdGuardarFactura.Click


        'comprobamos que tenga como minimo un colegiado o cliente
        Dim G_Fecha As String
        Dim salir As Boolean = False
        Dim LiquidacionSoloFactura As Boolean
        Dim existeCliente As Boolean = True
        Dim saldoAvon As Object
        Dim anorectificadafact As Long = 0
        Dim banmal As Integer = 0
        Dim totalvencimientos As Double
        Dim contador As Integer = 0

        ' A client alone is enough to continue, even with no concept lines. A colegiado needs at
        ' least one line in datagrid_busqueda. With neither, salir stays False. Every later check
        ' only sets salir to False, so all the checks run and show their messages, and any single
        ' failure blocks the save.
        If Me.priv_codCliente <> 0 Then
            salir = True
        Else
            If Me.priv_codColegiado <> 0 Then
                If datagrid_busqueda.Rows.Count > 0 Then
                    salir = True
                Else
                    MsgBox("Debe introducir algún concepto a facturar")
                End If
            Else
                MsgBox("Debe elegir un colegiado o cliente para facturar")
            End If
        End If

        'Comprobamos que el total de factura no sea 0.00
        Dim valortotal As Double
        valortotal = CDbl(lblTotalFactura.Text)

        ' A zero total blocks any invoice, whether it is normal or a credit note.
        If valortotal = 0 Then
            MsgBox("El importe total de la factura no puede ser 0", MsgBoxStyle.Exclamation, "Generando Factura")
            salir = False
        End If

        ' For a credit note (priv_Abono), existeCliente ends True whenever the reference to the
        ' rectified invoice is unusable, and the check below then blocks the save. The reference
        ' needs a non-negative number and a year text that is numeric, four characters long and
        ' not later than the server year. For example, number 15 with year "99" fails the length
        ' rule, and number -3 fails outright.
        If priv_Abono Then

            If valortotal >= 0 Then
                MsgBox("El importe de una factura Negativa debe ser inferior a 0", MsgBoxStyle.Exclamation, "Generando Factura")
                salir = False
            End If

            'ESTO ES PARA QUE EN UNA NEGATIVA PONGA EL ANO DE LA FACTURA RECTIFICADA CORRECTAMENTE EN LA NUEVA
            If IsNumeric(txtFactRectificada.Text) Then
                If txtFactRectificada.Text >= 0 Then
                    existeCliente = False
                    ' An empty year fails even when the number is 0, so "0" needs a year beside it
                    ' to pass.
                    If anorectificada.Text = "" Then
                        existeCliente = True
                    Else
                        anorectificadafact = txtFactRectificada.Text
                        ' saldoAvon keeps the year text, and it is written later in front of the
                        ' invoice number to build FVCRectificada.
                        saldoAvon = anorectificada.Text
                        If Not IsNumeric(saldoAvon) Then
                            existeCliente = True
                        ElseIf saldoAvon > Year(G_FechaServidor_S) Then
                            existeCliente = True
                        End If
                        If Not Len(saldoAvon) = 4 Then
                            existeCliente = True
                        End If
                    End If
                Else
                    existeCliente = True
                End If
            Else
                existeCliente = True   'Primera opcion si no es un numero la factura rectificada
            End If

        Else    'este es el de la factura normal positiva
            ' Normal invoices must not be negative, and they never require a rectified reference.
            If valortotal < 0 Then
                MsgBox("El importe total de la factura no puede ser negativa", MsgBoxStyle.Exclamation, "Generando Factura")
                salir = False
            End If
            existeCliente = False
        End If

        If existeCliente Then
            salir = False
            MsgBox("La factura de abono debe tener una referencia a la factura a anular, poner 0 si no existe", MsgBoxStyle.Exclamation, "Generando factura")
            txtFactRectificada.Focus()
        End If


        Dim Mensajes As Object
        Dim laOrigenOficial As String
        Dim Formapago As String
        Dim pagado As Object
        Dim CuentaSalida As Object

        Dim recorrecolumna As DataGridViewRow
        Dim NuevoVencimiento As DataRow
        Dim conscommand As SqlClient.SqlCommandBuilder
        Dim conscommand2 As SqlClient.SqlCommandBuilder

        Dim accesoDatos As SqlClient.SqlDataAdapter
        Dim accesoDatos2 As SqlClient.SqlDataAdapter
        Dim dataSetPeticion As DataSet
        Dim dataSetWeb As DataSet
        Dim f As String

        Dim i As Int32

        'agrupamos la forma de cobro 
        Formapago = ""

        ' Adds up the amount column (cell 2) of every instalment and rounds the running sum to two
        ' decimals at each step. The result is compared with the invoice total further down.
        totalvencimientos = 0
        For Each recorrecolumna In gridvencimientos.Rows
            totalvencimientos = totalvencimientos + recorrecolumna.Cells(2).Value
            totalvencimientos = FormatNumber(totalvencimientos, 2)
        Next

        'Continuamos con la inserción de los vencimientos
        Dim importante As Boolean = True
        Dim forma As Object

        ' Builds the payment-form text stored on the invoice rows from the instalment grid. It
        ' also stops everything if a transfer has no bank. Cell 3 holds the payment form and cell
        ' 4 holds the bank.
        For Each recorrecolumna In gridvencimientos.Rows

            forma = recorrecolumna.Cells(4).Value
            Formapago = Formapago & ", " & recorrecolumna.Cells(3).Value
            Formapago = recorrecolumna.Cells(3).Value   'la primera forma de cobro

            'comprobamos que el cliente tenga banco domiciliado
            If recorrecolumna.Cells(3).Value = "Transferencia" Then
                Formapago = Formapago & " " & recorrecolumna.Cells(4).Value & ": "
                Formapago &= LanzarSQL_String("select gbcuenta from bancos where gbbanco='" & Replace(recorrecolumna.Cells(4).Value & "", "'", "''") & "'", "cn")
            End If

            ' "-" in the bank cell means no bank was picked. The loop stops at the first such row
            ' and blocks both the save and the Remesas rows.
            If recorrecolumna.Cells(3).Value = "Transferencia" And forma = "-" Then
                Mensajes = "Falta seleccionar banco"
                lblMensajes.Text = Mensajes
                lblMensajes.Visible = True
                importante = False
                salir = False
                Exit For
            End If


        Next

        If Not totalvencimientos = 0 Then
            ' Absolute values are compared so a negative total can match positive instalments. A
            ' mismatch shows a message and clears salir. A schedule summing to zero
            ' skips the check.
            If Not System.Math.Abs(FormatNumber(lblTotalFactura.Text, 2) / 1) = System.Math.Abs(FormatNumber(totalvencimientos, 2) / 1) Then
                Mensajes = "La suma de los vencimientos no coincide con el total de la factura"
                lblMensajes.Text = Mensajes
                lblMensajes.Visible = True
                salir = False
            End If
        End If

        ' A target table whose name contains "roforma" in either case is treated as proforma. The
        ' invoice can still be saved, but importante is cleared so no Remesas rows are written.
        If priv_TablaFacturasReal.Contains("roforma") Or priv_TablaFacturasReal.Contains("ROFORMA") Then
            importante = False
            MsgBox("Una factura PROFORMA no admite cobros", MsgBoxStyle.OkOnly)
        End If

        If salir Then
            Try
                CalcularNumeroFactura()
                ' When the number cannot be read, nothing is saved.
                If priv_NumFactura = 0 Then Throw New Exception("No se pudo calcular el número de factura")
                '''''''''
                'CREAMOS NUEVA FACTURA
                '''''''''
                G_Fecha = G_FechaServidor_S

                ' The SELECT loads the existing rows and fixes the column list that
                ' SqlCommandBuilder uses to build the INSERT. Only the rows added below are in the
                ' Added state, so Update inserts just those rows.
                dataSetPeticion = New DataSet()
                f = "Select [NumFact],[CodColegiado],[Concepto],[Importe],[Fecha],[RemesaElectronica],[iva],[pagado],[NumContrato],[Irpf],[FVCformapago],[FVCCliente],[FVCAbono],[FVCCuentaContable],[FVCNorma],FVCRectificada,departamento, proyecto,incluir347 from " + priv_TablaFacturasReal
                accesoDatos = New SqlClient.SqlDataAdapter(f, cn)
                accesoDatos.Fill(dataSetPeticion, "NUEVAFACTURA")
                conscommand = New SqlClient.SqlCommandBuilder(accesoDatos)
                accesoDatos.InsertCommand = conscommand.GetInsertCommand

                'caso de vencimientos Siempre mandamos el vencimiento 1,  n vencimientos, 1 fila. Generar vencimientos-- grabarfacturanueva
                For i = 0 To datagrid_busqueda.Rows.Count - 1 Step 1
                    NuevoVencimiento = dataSetPeticion.Tables("NUEVAFACTURA").Rows.Add()

                    NuevoVencimiento.Item("NumFact") = priv_NumFactura
                    NuevoVencimiento.Item("codcolegiado") = priv_codColegiado
                    NuevoVencimiento.Item("FVCcliente") = priv_codCliente
                    NuevoVencimiento.Item("numcontrato") = priv_codContrato
                    NuevoVencimiento.Item("FVCNorma") = priv_Norma

                    NuevoVencimiento.Item("fecha") = G_Fecha
                    NuevoVencimiento.Item("RemesaElectronica") = banmal  '0 valor por defecto
                    If chkPagado.Checked = True Then
                        NuevoVencimiento.Item("Pagado") = 1
                    Else
                        NuevoVencimiento.Item("Pagado") = 0 'valor por defecto
                    End If
                    NuevoVencimiento.Item("FVCFormaPago") = Formapago
                    ' When the liquidacion label reads "Liquidación", that word replaces the
                    ' payment text built from the instalments.
                    If liquidacion.Text = "Liquidación" Then NuevoVencimiento.Item("FVCFormaPago") = "Liquidación"
                    NuevoVencimiento.Item("FVCAbono") = priv_Abono       'Es un abono?
                    NuevoVencimiento.Item("FVCCuentaContable") = datagrid_busqueda.Rows(i).Cells("FVCCuentaContable").Value

                    ' Concept text is cut to 500 characters when G_ProvinciaColegio_Prefijo is
                    ' "AL", and to 100 characters otherwise.
                    Select Case G_ProvinciaColegio_Prefijo
                        Case "AL"
                            NuevoVencimiento.Item("Concepto") = Strings.Left(datagrid_busqueda.Rows(i).Cells("Concepto").Value, 500)
                        Case Else
                            NuevoVencimiento.Item("Concepto") = Strings.Left(datagrid_busqueda.Rows(i).Cells("Concepto").Value, 100)
                    End Select


                    NuevoVencimiento.Item("Importe") = datagrid_busqueda.Rows(i).Cells("Importe").Value 'importe + iva
                    NuevoVencimiento.Item("IVA") = datagrid_busqueda.Rows(i).Cells("IVA").Value
                    NuevoVencimiento.Item("IRPF") = cmbIRPF.Text

                    ' FVCRectificada is 0 when no rectified number was given. Otherwise it is the
                    ' year text followed by the number, so year text YYYY with number 15 stores
                    ' "YYYY15".
                    If anorectificadafact = 0 Then
                        NuevoVencimiento.Item("FVCRectificada") = 0
                    Else
                        NuevoVencimiento.Item("FVCRectificada") = saldoAvon & anorectificadafact
                    End If

                    'AÑADE EL DEPARTAMENTO PROYECTO DE LAS FACTURAS DE TRANSPORTE
                    NuevoVencimiento.Item("departamento") = datagrid_busqueda.Rows(i).Cells("departamento").Value
                    NuevoVencimiento.Item("proyecto") = datagrid_busqueda.Rows(i).Cells("proyecto").Value
                    NuevoVencimiento.Item("incluir347") = datagrid_busqueda.Rows(i).Cells("incluir347").Value
                Next

                '----------------------------
                'Grabamos la Descripcion general
                '----------------------------
                If Not Me.txtConceptoGeneral.Text = "" Then

                    NuevoVencimiento = dataSetPeticion.Tables("NUEVAFACTURA").Rows.Add()
                    NuevoVencimiento.Item("NumFact") = priv_NumFactura
                    NuevoVencimiento.Item("codcolegiado") = priv_codColegiado
                    NuevoVencimiento.Item("FVCcliente") = priv_codCliente
                    NuevoVencimiento.Item("numcontrato") = priv_codContrato
                    NuevoVencimiento.Item("FVCNorma") = priv_Norma
                    NuevoVencimiento.Item("fecha") = G_Fecha
                    NuevoVencimiento.Item("RemesaElectronica") = banmal  '0 valor por defecto


                    If Me.chkPagado.Checked = True Then
                        NuevoVencimiento.Item("Pagado") = 1
                    Else
                        NuevoVencimiento.Item("Pagado") = 0 'valor por defecto
                    End If

                    NuevoVencimiento.Item("FVCFormaPago") = Formapago
                    If liquidacion.Text = "Liquidación" Then NuevoVencimiento.Item("FVCFormaPago") = "Liquidación"
                    NuevoVencimiento.Item("FVCAbono") = priv_Abono           'Es un abono?
                    NuevoVencimiento.Item("FVCCuentaContable") = 0

                    NuevoVencimiento.Item("Concepto") = txtConceptoGeneral.Text

                    NuevoVencimiento.Item("Importe") = 0    'importe + iva
                    NuevoVencimiento.Item("IVA") = 0
                    NuevoVencimiento.Item("IRPF") = 0

                    If anorectificadafact = 0 Then
                        NuevoVencimiento.Item("FVCRectificada") = 0
                    Else
                        NuevoVencimiento.Item("FVCRectificada") = saldoAvon & anorectificadafact
                    End If
                End If

                '-----------------------
                'hacemos la actualizacion para la facturas
                '-----------------------
                accesoDatos.Update(dataSetPeticion, "NUEVAFACTURA")
                ' Records the table name and invoice number through the same logging call used for
                ' errors. It runs on every save that reaches this point.
                AlmacenarERROR("Incidencia-380", "Linea:" & priv_TablaFacturasReal & " - Fact:" & priv_NumFactura, "Facturas", False)


                Dim cik2 As Integer

                '-----------------------
                'Agregamos remesas
                '-----------------------
                If importante Then
                    dataSetWeb = New DataSet()
                    f = "Select [Rclavefactura],Rlinea,Rformapago, Rbanco, RTipoOrigen, ROrigen,rnumremesa, ROrigenOficial, RFechaCreacion, Rpagado, RRemesaelectronica, RPendiente, Rfechapago, Rnum_vencimiento, RImporte, Rconcepto1, Rcobrocontabilizado, Rfechacobrocontabilizado,Rcliente,RCuentaSalida,abono from Remesas"
                    accesoDatos2 = New SqlClient.SqlDataAdapter(f, cn)
                    accesoDatos2.Fill(dataSetWeb, "NUEVOCOBRO")
                    conscommand2 = New SqlClient.SqlCommandBuilder(accesoDatos2)
                    accesoDatos2.InsertCommand = conscommand2.GetInsertCommand

                    ' cik2 numbers the written instalments from 1. Rows marked "Saldo Histórico"
                    ' are skipped and do not use up a number, so the grid rows A, Saldo Histórico,
                    ' B get numbers 1 and 2.
                    cik2 = 1

                    For Each recorrecolumna In gridvencimientos.Rows
                        'construimos el insert !!

                        If recorrecolumna.Cells(3).Value <> "Saldo Histórico" Then


                            NuevoVencimiento = dataSetWeb.Tables("NUEVOCOBRO").Rows.Add()
                            NuevoVencimiento.Item("RclaveFactura") = priv_NumFactura
                            NuevoVencimiento.Item("Rlinea") = priv_TablaFacturasReal
                            ' Direct debit rows are always unpaid, electronic, type COBRO and
                            ' carry no credit-note flag. Their creation date comes from the grid's
                            ' date cell (cell 0) rather than the server date.
                            If recorrecolumna.Cells(3).Value = "Cargo Cuenta Bancaria" Then
                                NuevoVencimiento.Item("Rformapago") = recorrecolumna.Cells(3).Value
                                NuevoVencimiento.Item("RPagado") = 0    'DOMICILIACCIÓN BANCARIA
                                NuevoVencimiento.Item("RTipoOrigen") = "COBRO"
                                NuevoVencimiento.Item("RRemesaelectronica") = 1
                                NuevoVencimiento.Item("abono") = 0
                                NuevoVencimiento.Item("rnumremesa") = 0
                                NuevoVencimiento.Item("RFechaCreacion") = recorrecolumna.Cells(0).Value

                            Else
                                NuevoVencimiento.Item("rnumremesa") = DBNull.Value
                            End If

                            ' Transfer rows take the server date, the bank from cell 4 and their
                            ' paid state from cell 5. When paid, the payment date is taken from
                            ' cell 0 if that cell is not empty.
                            If recorrecolumna.Cells(3).Value = "Transferencia" Then
                                NuevoVencimiento.Item("Rformapago") = recorrecolumna.Cells(3).Value
                                NuevoVencimiento.Item("RFechaCreacion") = G_FechaServidor_S
                                pagado = recorrecolumna.Cells(5).Value

                                'PAGADO DEL VENCIMIENTO
                                If pagado Then
                                    NuevoVencimiento.Item("RPagado") = 1        'PAGADO DEL VENCIMIENTO
                                    If Not recorrecolumna.Cells(0).Value.ToString = "" Then
                                        NuevoVencimiento.Item("RFechapago") = recorrecolumna.Cells(0).Value
                                    End If

                                Else
                                    NuevoVencimiento.Item("RPagado") = 0    'NO PAGADO DEL VENCIMIENTO
                                End If

                                NuevoVencimiento.Item("RBanco") = recorrecolumna.Cells(4).Value

                                ' For a credit note paid by transfer, the invoice rows already
                                ' inserted above are updated so that remesaelectronica becomes 1.
                                ' This has to run after the first Update, because before it there
                                ' would be no rows to change.
                                If priv_Abono = True Then
                                    If LanzarSQL("update " & priv_TablaFacturasReal & " set remesaelectronica=1 where numfact=" & priv_NumFactura, "cn") > 0 Then

                                    End If
                                End If
                                NuevoVencimiento.Item("RRemesaelectronica") = 0    'NO ELECTRONICO NI NADA CREO QUE DEBE TENER UN 0. ROR LO PRONTO UN 0 en transferencia porque a esa remesa de todas formas no le damos formato
                                If priv_Abono = True Then
                                    NuevoVencimiento.Item("abono") = 1
                                Else
                                    NuevoVencimiento.Item("abono") = 0
                                End If


                                NuevoVencimiento.Item("RTipoOrigen") = "COBRO2"
                            End If

                            ' Any other payment form, such as cash or cheque, follows the same
                            ' paid and credit-note rules as a transfer, but it has no bank and no
                            ' update to the invoice table.
                            If recorrecolumna.Cells(3).Value <> "Cargo Cuenta Bancaria" And recorrecolumna.Cells(3).Value <> "Transferencia" Then
                                NuevoVencimiento.Item("Rformapago") = recorrecolumna.Cells(3).Value
                                NuevoVencimiento.Item("RFechaCreacion") = G_FechaServidor_S
                                pagado = recorrecolumna.Cells(5).Value

                                'PAGADO DEL VENCIMIENTO
                                If pagado Then
                                    NuevoVencimiento.Item("RPagado") = 1        'PAGADO DEL VENCIMIENTO
                                    If Not recorrecolumna.Cells(0).Value.ToString = "" Then
                                        NuevoVencimiento.Item("RFechapago") = recorrecolumna.Cells(0).Value
                                    End If
                                Else
                                    NuevoVencimiento.Item("RPagado") = 0    'NO PAGADO DEL VENCIMIENTO
                                End If

                                NuevoVencimiento.Item("RRemesaelectronica") = 0    'NO ELECTRONICO NI NADA CREO QUE DEBE TENER UN 0

                                If priv_Abono = True Then
                                    NuevoVencimiento.Item("abono") = 1
                                Else
                                    NuevoVencimiento.Item("abono") = 0
                                End If
                                NuevoVencimiento.Item("RTipoOrigen") = "COBRO2"
                            End If

                            ' For a colegiado, ROrigen holds the internal code and ROrigenOficial
                            ' holds the official code read from colegiados.
                            If Not priv_codColegiado = 0 Then

                                NuevoVencimiento.Item("ROrigen") = priv_codColegiado
                                laOrigenOficial = LanzarSQL_String("select ccolegiadooficial from colegiados where ccolegiado=" & priv_codColegiado & "", "cn")

                                NuevoVencimiento.Item("ROrigenOficial") = laOrigenOficial
                                NuevoVencimiento.Item("Rcliente") = 0
                            Else    'O ES CLIENTE
                                NuevoVencimiento.Item("ROrigen") = 0
                                NuevoVencimiento.Item("ROrigenOficial") = 0
                            End If

                            ' This check runs after the colegiado one, so when both codes are set
                            ' the client wins. Rcliente gets the client code and both origin
                            ' fields are reset to 0.
                            If Not priv_codCliente = 0 Then
                                NuevoVencimiento.Item("Rcliente") = priv_codCliente
                                NuevoVencimiento.Item("ROrigen") = 0
                                NuevoVencimiento.Item("ROrigenOficial") = 0
                            Else
                                NuevoVencimiento.Item("Rcliente") = 0
                            End If


                            ' The empresa that owns the invoice table picks one of three output
                            ' account labels. Any other empresa value leaves RCuentaSalida
                            ' unassigned on the row.
                            CuentaSalida = LanzarSQL_String("select empresa from _adm_facturaciontablas where tablafacturasreal='" & Replace(priv_TablaFacturasReal, "'", "''") & "'", "cn")
                            If CuentaSalida = "COAAT" Then NuevoVencimiento.Item("RCuentaSalida") = "COLEGIO1"
                            If CuentaSalida = "AGENCIA" Then NuevoVencimiento.Item("RCuentaSalida") = "COLEGIO2"
                            If CuentaSalida = "FUNDACION" Then NuevoVencimiento.Item("RCuentaSalida") = "COLEGIO3"
                            NuevoVencimiento.Item("RPendiente") = 0


                            NuevoVencimiento.Item("Rnum_vencimiento") = cik2

                            ' The amount is stored without its sign, so a -50 instalment on a
                            ' credit note is saved as 50, and the abono column marks the row as a
                            ' credit note.
                            NuevoVencimiento.Item("Rimporte") = System.Math.Abs(recorrecolumna.Cells(2).Value * 1)
                            NuevoVencimiento.Item("Rcobrocontabilizado") = 0
                            ' The concept joins the invoice number label and the instalment's cell
                            ' 1 with "/", cut to 150 characters.
                            NuevoVencimiento.Item("Rconcepto1") = Strings.Left(lblNumeroFactura.Text & "/" & recorrecolumna.Cells(1).Value, 150)

                            cik2 = cik2 + 1
                        End If
                    Next

                    accesoDatos2.Update(dataSetWeb, "NUEVOCOBRO")
                End If '/Fin del If  de guardar remesa
                ' Once the rows are stored, saving is disabled so the same number cannot be
                ' inserted twice, and printing is enabled. The instalment grid and its total box
                ' are also locked.
                cmdGuardarFactura.Enabled = False
                cmdGuardarFactura.BackColor = G_colorBotonesDeshabilitado
                cmdImprimir.Enabled = True
                cmdImprimir.BackColor = G_colorBotonesNormal
                gridvencimientos.Enabled = False
                txttotalvenci.Enabled = False
                ProcesoFactMusaat()
                lblMensajes.Text = "Factura guardada correctamente"
                lblMensajes.Visible = True

            Catch ex As Exception
                ' Any exception inside the Try, including the failure to obtain a number, is
                ' logged and shown in lblMensajes rather than in a message box.
                AlmacenarERROR("Incidencia-47", ex.Message, "econ_NuevaFactura - cmdGuardarFactura_Click", False)
                lblMensajes.Text = "No se guardó la factura. " & ex.Message
                lblMensajes.Visible = True
            End Try
        End If
    End Sub

    'coge a través del cliente o colegiado el Iban Personal
    Private Sub IbanPersonal(sender As System.Object, e As System.EventArgs) Handles RadioButton1.Click, RadioButton1.CheckedChanged
        Dim consulta As String = ""
        Dim resultado As String = ""
        'el iban se puede coger a traves del cliente porque en la funcion buscar iban personal, lo que necesitamos es DC1
        If Not Me.priv_codCliente = 0 Then
            consulta = "select cccargos from clientes where ccliente=" & priv_codCliente
        Else
            If Not Me.priv_codColegiado = 0 Then
                consulta = "select cccargos from colegiados where ccolegiado=" & priv_codColegiado
            Else
                MsgBox("Debe elegir primero un Colegiado o Cliente", MsgBoxStyle.Information)
            End If
        End If

        If Not consulta = "" Then
            resultado = LanzarSQL_String(consulta, "cn")
        End If
        lblIBANPersonal.Text = resultado

    End Sub


    'Comportamiento de los Radiobutton de cheque y efectivo es igual
    Private Sub RadioButton5_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton6.Click, RadioButton6.CheckedChanged, RadioButton5.Click, RadioButton5.CheckedChanged
        ' The handler runs on both Click and CheckedChanged of either button. Any change to them,
        ' including a button losing its check, therefore sets chkPagado, and nothing here clears
        ' it again.
        chkPagado.Checked = True
    End Sub

    'quitar cliente 
    Private Sub cmdQuitarCliente_Click(sender As System.Object, e As System.EventArgs) Handles cmdQuitarCliente.Click
        ' Clears the client both on the form and in the shared G_Temp_codCliente value. The save
        ' check then requires a colegiado and at least one line.
        priv_codCliente = 0
        Me.lblcliente.Text = ""
        G_Temp_codCliente = 0

    End Sub

    'quitar colegiado
    Private Sub cmdQuitarColegiado_Click(sender As System.Object, e As System.EventArgs) Handles cmdQuitarColegiado.Click
        ' Clears the colegiado in the form and in the shared G_Temp_codColegiado value.
        priv_codColegiado = 0
        Me.lblColegiado.Text = ""
        G_Temp_codColegiado = 0

    End Sub


    Private Sub datagrid_busqueda_UserDeletedRow(sender As System.Object, e As System.Windows.Forms.DataGridViewRowEventArgs) Handles datagrid_busqueda.UserDeletedRow
        ' Deleting a line changes the amounts, so the total is recomputed. The save validation
        ' reads that total from lblTotalFactura.
        TotalFactura()
    End Sub

    Private Sub cmdImprimir_Click(sender As System.Object, e As System.EventArgs) Handles cmdImprimir.Click
        ' Prints the invoice whose number the last save stored in priv_NumFactura. The button is
        ' only enabled after a successful save.
        imprimir_factura_v1("SELECT * FROM " & priv_TablaFacturasReal & " WHERE NUMFACT=" & priv_NumFactura, priv_Plantilla, Me.priv_Empresa, priv_TablaFacturasReal, priv_NumFactura, "", True)
    End Sub


    'Recalculamos el total al cambiar el IRPF
    Private Sub cmbIRPF_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbIRPF.Click, cmbIRPF.SelectedIndexChanged
        ' IRPF changes the total, and the same combo text is also written into each saved line's
        ' IRPF column.
        TotalFactura()
    End Sub


    'Cargamos las líneas de la nueva empresa seleccionada y su ejercicio elegido
    Private Sub cmbEjercicio_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbEjercicio.SelectedIndexChanged
        ' priv_Ejercicio is joined into the query without quotes, so the combo text must be
        ' numeric. The list shows invoice tables of the current empresa and year, excluding two
        ' templates.
        priv_Ejercicio = Me.cmbEjercicio.Text

        Dim consulta As String
        consulta = "Select tablafacturasmostrar from _adm_facturaciontablas where plantilla<>'Factura_Liquidacion.png' and plantilla<>'Factura_Propietarios.png' and empresa='" & Replace(priv_Empresa, "'", "''") & "' and  ejercicio=" & priv_Ejercicio & " ORDER BY tablafacturasmostrar asc"
        RellenarCombo(consulta, Me.cboLineaFacturacion, "cn")
    End Sub


    'Cargamos las líneas de la nueva empresa seleccionada y su ejercicio por defecto
    Private Sub cmbEmpresa_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbEmpresa.SelectedIndexChanged
        ' Runs the same query as the year handler, but after storing the new empresa. The lines
        ' are reloaded for the year already in priv_Ejercicio.
        priv_Empresa = cmbEmpresa.Text
        Dim consulta As String
        consulta = "Select tablafacturasmostrar from _adm_facturaciontablas where plantilla<>'Factura_Liquidacion.png' and plantilla<>'Factura_Propietarios.png' and  empresa='" & Replace(priv_Empresa, "'", "''") & "' and  ejercicio=" & priv_Ejercicio & " ORDER BY tablafacturasmostrar asc"
        RellenarCombo(consulta, Me.cboLineaFacturacion, "cn")
    End Sub

    Private Sub datagrid_busqueda_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles datagrid_busqueda.CellContentClick

    End Sub

    Private Sub cmdBuscarFichero1_Click(sender As System.Object, e As System.EventArgs) Handles cmdBuscarFichero1.Click
        OpenFileDialog1.Title = "Importar Facturas"
        ' If the box holds an existing file, the dialog opens in that file's folder. Otherwise the
        ' box text itself is used as the folder.
        OpenFileDialog1.InitialDirectory = If(IO.File.Exists(txt_Pathexcel.Text), IO.Path.GetDirectoryName(txt_Pathexcel.Text), txt_Pathexcel.Text)
        OpenFileDialog1.Filter = "Todos los ficheros (*.*)|*.*|Excel (*.xls)|*.xls|CSV Contabilidad (*.csv)|*.csv|Excel 2013(*.xlsx)|*.xlsx"
        ' FilterIndex is 1-based, so 3 preselects the "CSV Contabilidad" entry.
        OpenFileDialog1.FilterIndex = 3
        OpenFileDialog1.RestoreDirectory = True
        ' FileName is copied into the box only when the dialog is accepted.
        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Me.txt_Pathexcel.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub cmdValidarExcel_Click(sender As System.Object, e As System.EventArgs) Handles cmdValidarExcel.Click
        Dim path As String = ""


        ' Validation only runs when the box is non-empty and names a file that exists. Any other
        ' case shows a message with the text that was entered.
        If Me.txt_Pathexcel.Text <> "" Then

            If System.IO.File.Exists(txt_Pathexcel.Text) Then
                path = txt_Pathexcel.Text
            End If

        End If

        If Not path = "" Then
            ValidarExcel(txt_Pathexcel.Text)
        Else
            MsgBox("El fichero no existe" & txt_Pathexcel.Text)
        End If

    End Sub


End Class

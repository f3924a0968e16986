' Checks a semicolon-separated invoice file row by row and builds one invoice-and-remittance row
' per accepted line in myDataSetGENERICOExcel. Rows with a numeric Factura become detail lines.
' Their holder, concept, payment method and billing line are looked up through the shared
' connection cn, and consecutive rows with the same number form one invoice. A ConceptoGeneral
' value adds one extra zero-amount row per invoice. Each problem is appended to TXTMENSAJES and
' sets an error flag. Only a run with no errors prints the totals and enables cmdImportarExcel, so
' validation has to happen before import.
Imports System.Data
Imports System.Data.SqlClient
Imports vb = Microsoft.VisualBasic
Partial Public Class econ_NuevaFactura_v2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' pathExcel is passed unchanged to CSV_ConstruirDatatable. The file must supply every column
    ''' read below (Factura, Cod.Colegiado, Cod.Cliente, Linea, Cod.Concepto, FormaPago, Base and
    ''' the rest), because row.Item on a missing column throws and the run ends in the Catch.
    ''' </summary>
    Private Sub ValidarExcel(ByVal pathExcel As String)
        Dim cmd As SqlCommand
        Dim tabla As DataTable = New DataTable
        Dim tabla2 As DataTable = New DataTable
        Dim da As SqlDataAdapter = New SqlDataAdapter
        Dim sql As String
        Dim nuevaFila As DataRow
        Dim esabono
        Dim tablaexcel As DataTable
        Dim iserror As Boolean
        Dim CTCproveedor As String
        Dim numeroFactura
        Dim TABLAFACTURAS As String = ""
        Dim concepto As String
        Dim cuenta As String
        Dim cp_line As String
        Dim contLineas As Integer
        Dim bancoAfecto As String
        Dim cta_bacaria As String
        ' C_Total_Fact holds the current invoice number, read with CInt. It keeps its value across
        ' rows, so ConceptoGeneral rows and error messages use the last numeric one seen.
        Dim C_Total_Fact As Integer = 0
        Dim cp_codigoColegiado, cp_codCliente As Long
        Dim cp_codigoColegiadoAnterior, cp_codClienteAnterior As Long
        Dim ImporteBaseTotal As Double
        Dim importeBase As Double
        Dim totalLinea As Double
        Dim cp_line_Total As String
        Dim departamento As String
        Dim proyecto As String
        Dim incluir347 As Boolean
        Dim remesaelectronica As Boolean
        Dim codigoformapago As String
        Dim codigoformapago_nombre As String

        ' cp_numfactAnterior starts at 0, so the first numeric row opens a new invoice unless its
        ' number is itself 0.
        Dim cp_numfactAnterior As Integer = 0
        Dim contFacturas As Integer = 0
        Dim existeformapago As Integer = 0
        ' existeformapago and totalConceptogeneral are 0/1 flags that are reset at each new
        ' invoice. The first records that a payment method was already given; the second records
        ' that the general-concept row was already added.
        Dim totalConceptogeneral As Integer = 0


        totalLinea = 0
        importeBase = 0
        ImporteBaseTotal = 0
        cp_line = ""
        iserror = False
        contLineas = 0
        existeformapago = 0
        totalConceptogeneral = 0


        TXTMENSAJES.Text = ""
        Me.Cursor = Cursors.WaitCursor

        Try


            ' A new DataSet on every call discards the rows of any earlier validation, so each run
            ' starts from an empty table.
            myDataSetGENERICOExcel = Nothing
            myDataSetGENERICOExcel = New DataSet

            ' The 1=0 condition returns no rows. The fill only gives ExcelGENERICO the columns of
            ' the server year's factvarioscuota table joined with remesas, so the rows added below
            ' have that shape. The year of G_FechaServidor_S is appended to the table name.
            sql = "Select factvarioscuota" & Year(G_FechaServidor_S) & ".*, remesas.* from factvarioscuota" & Year(G_FechaServidor_S) & ",remesas where factvarioscuota" & Year(G_FechaServidor_S) & ".numfact=remesas.rclavefactura and remesas.rlinea='factvarioscuota" & Year(G_FechaServidor_S) & "' and  1=0"
            da = New SqlDataAdapter(sql, cn)
            da.Fill(myDataSetGENERICOExcel, "ExcelGENERICO")
            tablaexcel = New DataTable("Excel")

            ' The empty table created on the line above is replaced by the one built from the
            ' file.
            tablaexcel = CSV_ConstruirDatatable(pathExcel, ";")

            ' Payment and concept values are cleared at the start of each row, so nothing from the
            ' previous row leaks into these fields. C_Total_Fact, the holder codes, esabono and
            ' numeroFactura are not cleared here.
            For Each row As DataRow In tablaexcel.Rows
                codigoformapago_nombre = ""
                concepto = ""
                cuenta = ""
                codigoformapago = ""
                remesaelectronica = False
                departamento = "0"
                proyecto = "0"
                incluir347 = False

                ' 1/5/10: Controlo el cambio de factura
                If IsNumeric(row.Item("Factura")) Then
                    ' Rows.Add with no values appends an empty row at once. The row therefore
                    ' stays in the table even when later checks on it fail; the error flag, not
                    ' row removal, is what rejects the file.
                    nuevaFila = myDataSetGENERICOExcel.Tables("ExcelGENERICO").Rows.Add
                    C_Total_Fact = CInt(row.Item("Factura"))
                    nuevaFila.Item("NumFact") = C_Total_Fact


                    ' A result of 0 from these lookups is taken as no holder of that kind. A row
                    ' needs at least one of the two to be non-zero.
                    cp_codigoColegiado = fCodigoColegiadoInterno(row.Item("Cod.Colegiado"))
                    cp_codCliente = fCodigoClienteInterno(row.Item("Cod.Cliente"))

                    If cp_codigoColegiado = 0 Then
                        nuevaFila.Item("CodColegiado") = cp_codigoColegiado
                    Else
                        nuevaFila.Item("CodColegiado") = cp_codigoColegiado
                        CTCproveedor = LanzarSQL_String("Select cCcargos from colegiados where ccolegiado=" & cp_codigoColegiado, "cn")

                    End If

                    If cp_codCliente = 0 Then
                        nuevaFila.Item("FVCCliente") = cp_codCliente
                    Else
                        nuevaFila.Item("FVCCliente") = cp_codCliente
                        CTCproveedor = LanzarSQL_String("Select cCcargos from clientes where ccolegiado=" & cp_codCliente, "cn")

                    End If

                    If cp_codigoColegiado = 0 And cp_codCliente = 0 Then
                        iserror = True
                        TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & C_Total_Fact & " no tiene asociada un titular válido "
                    End If

                    ' Only consecutive rows with the same invoice number count as one invoice.
                    ' They must share holder with the row before, and every row the billing line.
                    ' A repeated number that is not adjacent starts a new invoice.
                    If cp_numfactAnterior = C_Total_Fact Then
                        ' The holder is compared only with the previous row, so within a run of
                        ' equal numbers each row is checked against the one just before it.
                        If cp_codigoColegiado <> cp_codigoColegiadoAnterior Then
                            TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & C_Total_Fact & " Error en la misma factura distintos titulares"
                            iserror = True
                        End If
                        If cp_codCliente <> cp_codClienteAnterior Then
                            TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & C_Total_Fact & " Error en la misma factura distintos titulares"
                            iserror = True
                        End If
                    Else
                        ' When the invoice number changes, the previous invoice's running base
                        ' message is printed. On the first invoice cp_line_Total is still Nothing,
                        ' which VB string comparison treats as equal to "", so nothing is printed.
                        If cp_line_Total <> "" Then
                            TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & cp_line_Total
                        End If
                        ' Resetting here ties totalLinea and both flags to the current invoice
                        ' group. ImporteBaseTotal is not reset and sums the whole file.
                        totalLinea = 0
                        totalConceptogeneral = 0
                        existeformapago = 0
                        contFacturas = contFacturas + 1
                    End If
                    ' cp_line is only assigned further down, after this check, so the first row is
                    ' never compared. Every later row, of any invoice, must carry the same Linea
                    ' as the row before it.
                    If cp_line <> "" AndAlso cp_line <> row.Item("Linea") Then
                        TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & C_Total_Fact & " Error todas las facturas han de ir a la misma Linea de Facturación"
                        iserror = True
                    End If
                    cp_numfactAnterior = C_Total_Fact
                    cp_codigoColegiadoAnterior = cp_codigoColegiado
                    cp_codClienteAnterior = cp_codCliente

                    ' Cod.Concepto is stored as fvcsubcuenta whatever the concept lookup finds.
                    nuevaFila.Item("fvcsubcuenta") = row.Item("Cod.Concepto")
                    concepto = ""
                    cuenta = ""
                    departamento = "0"
                    proyecto = "0"
                    incluir347 = False


                    ' A concept code of 0 skips the lookup and leaves Concepto, FVCCuentaContable,
                    ' departamento, proyecto and incluir347 unset on the row. With several matches
                    ' the last row read wins. With none, both concept and account stay empty and
                    ' each raises its own error.
                    If row.Item("Cod.Concepto") <> 0 Then
                        sql = "Select * from CONCEPTOS WHERE CODCONCEPTO=@codconcepto"
                        cmd = New SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@codconcepto", row.Item("Cod.Concepto"))
                        tabla = New DataTable

                        tabla.Load(cmd.ExecuteReader)
                        tabla.TableName = "CONCEPTOS"
                        For Each row1 As DataRow In tabla.Rows
                            concepto = row1.Item("Descripcion")
                            cuenta = row1.Item("CuentaContable")
                            ' departamento, proyecto and incluir347 keep their defaults "0", "0"
                            ' and False when the column is NULL.
                            If IsDBNull(row1.Item("departamento")) = False Then
                                departamento = row1.Item("departamento")
                            End If

                            If IsDBNull(row1.Item("proyecto")) = False Then
                                proyecto = row1.Item("proyecto")
                            End If


                            If IsDBNull(row1.Item("incluir347")) = False Then
                                incluir347 = row1.Item("incluir347")
                            End If


                        Next row1
                        tabla = Nothing
                        cmd = Nothing
                        If concepto <> "" Then
                            nuevaFila.Item("Concepto") = concepto
                        Else
                            TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & C_Total_Fact & " Error en CONCEPTO INVÁLIDO"
                            iserror = True
                        End If
                        If cuenta <> "" Then
                            nuevaFila.Item("FVCCuentaContable") = cuenta
                        Else

                            TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & C_Total_Fact & " Error en CUENTA CONTABLE INVÁLIDA"
                            iserror = True
                        End If
                        nuevaFila.Item("departamento") = departamento
                        nuevaFila.Item("proyecto") = proyecto
                        nuevaFila.Item("incluir347") = incluir347

                    Else
                    End If

                    ' The payment method is looked up by clave, and its descriptive FormaPago text
                    ' decides the remittance fields. If nothing matches, the name stays empty and
                    ' falls into Case Else, giving a non-electronic COBRO2 row with rbanco "-".
                    If row.Item("FormaPago") <> "" Then
                        sql = "Select * from [_adm_formaspago] WHERE clave=@clave"
                        cmd = New SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@clave", row.Item("FormaPago"))
                        tabla = New DataTable

                        tabla.Load(cmd.ExecuteReader)
                        tabla.TableName = "formaspago"
                        For Each row1 As DataRow In tabla.Rows
                            codigoformapago_nombre = row1.Item("FormaPago")
                            cta_bacaria = row1.Item("cuentacontable")

                            ' The bank text is everything from character 16 on, so a 20-character
                            ' name yields its last 5 characters. It is used only when the name
                            ' starts with "Transferencia".
                            bancoAfecto = Mid(codigoformapago_nombre, 16)

                        Next row1
                        tabla = Nothing
                        cmd = Nothing
                        codigoformapago = codigoformapago_nombre
                        ' Both direct-debit spellings normalize to "Cargo Cuenta Bancaria", the
                        ' value that later checks compare against. Such rows are COBRO,
                        ' electronic, with remittance number 0 and no bank account.
                        Select Case codigoformapago_nombre
                            Case "Cargo en cuenta"
                                codigoformapago = "Cargo Cuenta Bancaria"
                                nuevaFila.Item("Rtipoorigen") = "COBRO"
                                nuevaFila.Item("rremesaelectronica") = True
                                nuevaFila.Item("rbanco") = "-"
                                nuevaFila.Item("rnumremesa") = 0
                                nuevaFila.Item("rcuentacontablebanco") = System.DBNull.Value
                                remesaelectronica = True
                            Case "Cargo Cuenta Bancaria"
                                codigoformapago = "Cargo Cuenta Bancaria"
                                nuevaFila.Item("Rtipoorigen") = "COBRO"
                                nuevaFila.Item("rremesaelectronica") = True
                                nuevaFila.Item("rbanco") = "-"
                                nuevaFila.Item("rcuentacontablebanco") = System.DBNull.Value
                                nuevaFila.Item("rnumremesa") = 0
                                remesaelectronica = True
                            Case Else
                                remesaelectronica = False
                                nuevaFila.Item("Rtipoorigen") = "COBRO2"
                                nuevaFila.Item("rremesaelectronica") = False
                                ' Only the first 13 characters are compared. Any name beginning
                                ' with "Transferencia" gets the method's accounting account and
                                ' bank text and is stored as plain "Transferencia". Other methods
                                ' get no bank account and rbanco "-".
                                If Mid(codigoformapago_nombre, 1, 13) = "Transferencia" Then
                                    nuevaFila.Item("rcuentacontablebanco") = cta_bacaria
                                    nuevaFila.Item("rbanco") = bancoAfecto
                                    codigoformapago = "Transferencia"
                                    ' esabono still holds the previous row's value here; the
                                    ' flag is set again after this row's lookup further down.
                                    If esabono Then

                                        remesaelectronica = True
                                    End If
                                Else
                                    nuevaFila.Item("rcuentacontablebanco") = System.DBNull.Value
                                    nuevaFila.Item("rbanco") = "-"
                                End If
                        End Select

                        nuevaFila.Item("FVCFormaPago") = codigoformapago
                        nuevaFila.Item("Pagado") = False
                        nuevaFila.Item("RemesaElectronica") = remesaelectronica
                        ' An empty or zero ImporteCobro is rejected with the same message. A
                        ' non-empty, non-numeric value makes the = 0 comparison throw, and the
                        ' Catch reports it.
                        If row.Item("ImporteCobro") <> "" Then
                            nuevaFila.Item("RIMPORTE") = row.Item("ImporteCobro")
                            If row.Item("ImporteCobro") = 0 Then
                                TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & C_Total_Fact & " EL IMPORTE TOTAL DE COBRO NO PUEDE SER 0"
                                iserror = True
                            End If
                        Else
                            TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & C_Total_Fact & " EL IMPORTE TOTAL DE COBRO NO PUEDE SER 0"
                            iserror = True
                        End If

                        ' Direct debits are always stored unpaid. For other methods, Pagado "S" or
                        ' "s" marks the remittance paid and then requires Fechacobro.
                        If codigoformapago = "Cargo Cuenta Bancaria" Then
                            nuevaFila.Item("rpagado") = False
                        Else
                            If row.Item("Pagado") = "S" Or row.Item("Pagado") = "s" Then
                                nuevaFila.Item("rpagado") = True
                                If row.Item("Fechacobro") = "" Then
                                    TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & C_Total_Fact & " FALTA FECHA DE COBRO"
                                    iserror = True
                                Else
                                    nuevaFila.Item("rfechapago") = row.Item("Fechacobro")

                                End If
                            Else
                                nuevaFila.Item("rpagado") = False
                            End If
                        End If
                        existeformapago = 1

                    Else
                        ' existeformapago is reset when a new invoice starts, so an empty FormaPago
                        ' is reported while no earlier row of the invoice has had one.
                        If existeformapago <> 1 Then
                            TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & C_Total_Fact & " Error en forma pago inválida"
                            iserror = True
                        End If
                    End If
                    ' Every row returned for the billing line must belong to the server year. A
                    ' row with a NULL or different ejercicio stops the whole validation at once,
                    ' and rows and messages gathered so far stay as they are.
                    sql = "Select * from [_adm_facturaciontablas] WHERE linea=@linea"

                    ' cp_line is set before the lookup, so the next row's Linea check compares
                    ' against this value even when the lookup finds nothing.
                    cp_line = row.Item("Linea")

                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@linea", CStr(row.Item("Linea")))
                    tabla = New DataTable

                    tabla.Load(cmd.ExecuteReader)
                    tabla.TableName = "facturaciontablas"
                    TablaFacturas = ""
                    For Each row1 As DataRow In tabla.Rows
                        ' Exit Sub skips the shared steps after the Try, which is why this branch
                        ' shows TXTMENSAJES and restores the cursor itself. The import button is
                        ' not enabled on this path.
                        If Not IsDBNull(row1.Item("ejercicio")) AndAlso row1.Item("ejercicio") = Year(G_FechaServidor_S) Then
                            TablaFacturas = row1.Item("TablaFacturasReal")
                            numeroFactura = row1.Item("NumFactCompleto")
                            esabono = row1.Item("Abono")

                            nuevaFila.Item("NumFactCompleto") = numeroFactura
                            nuevaFila.Item("FVCAbono") = esabono
                            If row1.Item("Abono") Then
                                nuevaFila.Item("abono") = True
                            Else
                                nuevaFila.Item("abono") = False
                            End If

                            ' The empresa value picks RCUENTASALIDA: two specific values map to
                            ' COLEGIO1 and COLEGIO3, and anything else maps to COLEGIO2.
                            If row1.Item("empresa") = "COAAT" Then
                                nuevaFila.Item("RCUENTASALIDA") = "COLEGIO1"
                            ElseIf row1.Item("empresa") = "FUNDACION" Then
                                nuevaFila.Item("RCUENTASALIDA") = "COLEGIO3"
                            Else
                                nuevaFila.Item("RCUENTASALIDA") = "COLEGIO2"
                            End If
                        Else
                            TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & "------------" & vbNewLine & "ERROR en linea de facturación Elegida, NO pertenece al ejercicio actual."
                            TXTMENSAJES.Visible = True

                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                    Next row1
                    ' For transfers, the electronic-remittance flag is finally taken from this
                    ' row's Abono value, replacing what was stored earlier. A credit-note line
                    ' makes the transfer electronic; a normal line does not.
                    If codigoformapago = "Transferencia" Then
                        remesaelectronica = esabono
                        nuevaFila.Item("RemesaElectronica") = remesaelectronica
                    End If
                    tabla = Nothing
                    cmd = Nothing

                    ' An empty TablaFacturas means no row matched the Linea. In that case esabono
                    ' and numeroFactura keep the values from earlier rows.
                    If TablaFacturas = "" Then
                        TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & C_Total_Fact & " Error en Linea de Facturación elegida"
                        iserror = True
                    End If

                    ' An empty Base counts as 0, so it passes the credit-note sign check and adds
                    ' nothing to the totals.
                    If row.Item("Base") <> "" Then
                        importeBase = row.Item("Base")
                    Else
                        importeBase = 0
                    End If


                    ' A credit-note line must not carry a positive base; a base of zero is
                    ' accepted.
                    If esabono And importeBase > 0 Then
                        TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & C_Total_Fact & " Una factura de abono debe tener importes negativos"
                        iserror = True
                    End If

                    If esabono = False And importeBase < 0 Then
                    End If

                    ' For example, invoice 7 with bases 100 and -20 leaves totalLinea at 80 and
                    ' the text "Factura Nº 7 Base total de 80". That text is printed when the next
                    ' invoice starts, or at the end of a successful run.
                    ImporteBaseTotal = ImporteBaseTotal + importeBase
                    totalLinea = totalLinea + importeBase
                    cp_line_Total = "Factura Nº " & C_Total_Fact & " Base total de " & totalLinea

                    nuevaFila.Item("Importe") = importeBase
                    If row.Item("IVA") <> "" Then
                        ' Dots in IVA and IRPF are turned into commas before the value reaches the
                        ' column, so "21.5" becomes "21,5". Empty values become 0.
                        nuevaFila.Item("IVA") = Replace(row.Item("IVA"), ".", ",")
                    Else
                        nuevaFila.Item("IVA") = 0
                    End If
                    If row.Item("IRPF") <> "" Then
                        nuevaFila.Item("IRPF") = Replace(row.Item("IRPF"), ".", ",")
                    Else
                        nuevaFila.Item("IRPF") = 0
                    End If
                    If row.Item("Fact.Rectificada") <> "" Then
                        nuevaFila.Item("fvcrectificada") = row.Item("Fact.Rectificada")
                    Else
                        nuevaFila.Item("fvcrectificada") = 0
                    End If

                    nuevaFila.Item("FVCCONTABILIZADA") = 0

                    ' NumContrato defaults to 0 and is replaced by the contract found through
                    ' CODEXPEDIENTE, with single quotes doubled inside the literal.
                    nuevaFila.Item("NumContrato") = 0
                    If row.Item("Contrato") <> "" Then
                        nuevaFila.Item("NumContrato") = LanzarSQL_Long("select ncontrato from contratos where CODEXPEDIENTE='" & Replace(row.Item("Contrato"), "'", "''") & "'", "cn")
                    Else
                        nuevaFila.Item("NumContrato") = 0
                    End If
                    ' contLineas counts only numeric-Factura rows; ConceptoGeneral rows are not
                    ' included.
                    contLineas = contLineas + 1
                End If

                ' This check runs for every row, including rows whose Factura is not numeric. Such
                ' a row's ConceptoGeneral attaches to the last invoice number, holder, payment
                ' method and billing values seen. totalConceptogeneral limits this to one
                ' general-concept row per invoice group, built with importe 0, no taxes and an
                ' empty accounting account.
                If row.Item("ConceptoGeneral") <> "" And totalConceptogeneral = 0 Then
                    nuevaFila = myDataSetGENERICOExcel.Tables("ExcelGENERICO").Rows.Add

                    nuevaFila.Item("NumFact") = C_Total_Fact
                    nuevaFila.Item("Concepto") = row.Item("ConceptoGeneral")
                    nuevaFila.Item("importe") = 0

                    If cp_codigoColegiado = 0 Then
                        nuevaFila.Item("CodColegiado") = cp_codigoColegiado
                    Else
                        nuevaFila.Item("CodColegiado") = cp_codigoColegiado
                        CTCproveedor = LanzarSQL_String("Select cCcargos from colegiados where ccolegiado=" & cp_codigoColegiado, "cn")

                    End If

                    If cp_codCliente = 0 Then
                        nuevaFila.Item("FVCCliente") = cp_codCliente
                    Else
                        nuevaFila.Item("FVCCliente") = cp_codCliente
                        CTCproveedor = LanzarSQL_String("Select cCcargos from clientes where ccolegiado=" & cp_codCliente, "cn")

                    End If
                    nuevaFila.Item("FVCFormaPago") = codigoformapago
                    nuevaFila.Item("Pagado") = False
                    nuevaFila.Item("RemesaElectronica") = remesaelectronica
                    nuevaFila.Item("NumFactCompleto") = numeroFactura
                    nuevaFila.Item("FVCAbono") = esabono
                    nuevaFila.Item("IVA") = 0
                    nuevaFila.Item("IRPF") = 0
                    nuevaFila.Item("fvcrectificada") = 0

                    nuevaFila.Item("FVCCONTABILIZADA") = 0

                    If row.Item("Contrato") <> "" Then
                        nuevaFila.Item("NumContrato") = LanzarSQL_Long("select ncontrato from contratos where CODEXPEDIENTE='" & Replace(row.Item("Contrato"), "'", "''") & "'", "cn")
                    Else
                        nuevaFila.Item("NumContrato") = 0
                    End If
                    nuevaFila.Item("FVCCuentacontable") = ""
                    totalConceptogeneral = 1
                End If


            Next row
            ' Totals are shown only when no check failed. F_TablaFacturas receives the last
            ' TablaFacturasReal found; because every row must share one Linea, that is the table
            ' for the whole file.
            If iserror = False Then
                TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & cp_line_Total
                TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & "------------"

                TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & "Total de facturas " & contFacturas & " Importe Base total de " & ImporteBaseTotal

                TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & "PROCESADAS " & contLineas & " LINEAS"

                ' This is the only place here that enables the import button. A failed run leaves
                ' the button's state as it was.
                cmdImportarExcel.Enabled = True

                cmdImportarExcel.BackColor = G_colorBotonesNormal
                F_TablaFacturas = TablaFacturas
            Else
                TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " ERROR en el fichero de validación. "
                TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " fin del proceso. "
            End If
        Catch ex As Exception
            ' Any exception, such as a missing column or an unconvertible value, appends only its
            ' message. The error summary is not written and the import is not enabled.
            TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & ex.Message
        End Try
        ' Reached after both normal completion and a caught exception, so messages become visible
        ' and the wait cursor is cleared in both cases.
        TXTMENSAJES.Visible = True
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Runs Importar_Excel_masiva. Within this code the button is enabled only after a validation
    ''' that finished with no errors.
    ''' </summary>
    Private Sub cmdImportarExcel_Clic(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportarExcel.Click

        Importar_Excel_masiva()

    End Sub

End Class

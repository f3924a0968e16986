' Checks a semicolon-separated invoice file and then loads it into an invoice table, in two steps
' that must run in that order. ValidarExcel_borrar reads the file through CSV_ConstruirDatatable
' and looks up each row's holder, concept, payment method and billing line. It builds rows in
' myDataSetGENERICOExcel, shaped like the current year's factvarioscuota table. Only if no row
' raised an error does it enable cmdImportarExcel and set F_TablaFacturas. cmdImportarExcel_Click
' then copies those rows into F_TablaFacturas with new consecutive invoice numbers, and Button1
' writes an empty template with the expected column headers.
Imports System.Data.SqlClient
Imports ClosedXML.Excel
Partial Public Class econ_NuevaFactura
    Inherits System.Windows.Forms.Form



    Private Sub ValidarExcel_borrar(ByVal pathExcel As String)

        Dim Da As New SqlDataAdapter
        Dim Dt_Conceptos As DataTable
        Dim Rw_Conceptos As DataRow
        Dim Dt As New DataTable
        Dim Rw_EX As DataRow
        Dim sqlss As String
        Dim numfac As Integer
        Dim numfac_act As Integer = 0
        Dim FormaP As String
        ' Error flag, despite its name: True means at least one row failed. It is never reset
        ' inside the loop, so one bad row rejects the whole file.
        Dim Seguir As Boolean
        Dim numlinea As Integer = 0
        Dim paso As String
        Dim CodCuentacont As String
        Dim Cod_sub As String
        Dim CodigoColegiado As Long
        Dim CodigoColegiado_act As Long
        Dim remelectronica As Boolean
        Dim cod_cliente As Long
        Dim cod_cliente_act As Long
        Dim base As Double
        Dim Baseant As Double = 0
        Dim baseFact As Double = 0
        Dim CCargo As String
        Dim CadDatos As String
        Dim mensaje As String = ""
        Dim Linea As String = ""
        Dim PagadoYN As Boolean
        Dim PagadoHTML As String
        Dim RemElect As Boolean
        Dim FormaPagoDesc As String
        Dim tablaF As String = ""
        Dim numfac_total As Integer = 0

        Seguir = False
        numlinea = 0
        TXTMENSAJES.Text = ""
        Cursor = Cursors.WaitCursor
        Try

            myDataSetGENERICOExcel = Nothing
            myDataSetGENERICOExcel = New DataSet

            ' The always-false filter returns no rows, only the table's columns, so the rows added
            ' below get that table's schema and default values.
            sqlss = "Select * from factvarioscuota" & Year(G_FechaServidor_S) & " where 1=0 "


            Da = New SqlDataAdapter(sqlss, cn)
            Da.Fill(myDataSetGENERICOExcel, "ExcelGENERICO")


            Dim myTable_DESTINOGENERICO As New DataTable("Excel")

            ' The header names of this table ("Factura", "Cod.Colegiado", "Base", "Linea" and so
            ' on) are the keys used by every Item lookup in the loop, and they match the template
            ' written by Button1_Click.
            myTable_DESTINOGENERICO = CSV_ConstruirDatatable(pathExcel, ";"c)

            Dim NFact As Integer

            Dim nombrecampo, nombretabla, sqlE, textHTML, cod_g, linea_g, usuario_g, fecha_g, version_g As String
            Dim irpf As String
            Dim codColegiadoHTML As String

            For Each Rw_Ex In myTable_DESTINOGENERICO.Rows

                FormaPagoDesc = ""
                Cod_sub = ""
                FormaP = ""
                CodCuentacont = ""
                PagadoHTML = ""
                paso = ""


                remelectronica = False
                RemElect = False


                'si el numfact no es numerico no siga y pase al siguiente
                paso = "- " & "Comprobando que si el numfact no es numerico no siga y pase al siguiente"
                ' Rows whose Factura cannot be read as a number are skipped before any row is
                ' added to ExcelGENERICO, and they are not counted in numlinea.
                If Not (IsNumeric(Rw_Ex.Item("Factura"))) Then
                    GoTo siguienteex
                End If
                paso = "- " & "Comprobando  has calculado precio"
                paso = "- " & "Comprobando  inserto datos en facturas "

                Dim rw As DataRow
                rw = myDataSetGENERICOExcel.Tables("ExcelGENERICO").Rows.Add


                numfac = Rw_Ex.Item("Factura")

                rw.Item("NumFact") = numfac

                CodigoColegiado = fCodigoColegiadoInterno(Rw_Ex.Item("Cod.Colegiado"))
                cod_cliente = fCodigoClienteInterno(Rw_Ex.Item("Cod.Cliente"))

                ' Both branches store the same value. The only difference is that a nonzero code
                ' also fetches the holder's cCcargos into CCargo.
                If CodigoColegiado = 0 Then
                    rw.Item("CodColegiado") = CodigoColegiado
                Else
                    rw.Item("CodColegiado") = CodigoColegiado
                    CCargo = LanzarSQL_String("Select cCcargos from colegiados where ccolegiado=" & CodigoColegiado, "cn")
                End If
                ' When both codes are nonzero, the client's cCcargos overwrites the member's. That
                ' value is what a "CARGO EN CUENTA" payment method shows.
                If cod_cliente = 0 Then
                    rw.Item("FVCCliente") = cod_cliente
                Else
                    rw.Item("FVCCliente") = cod_cliente
                    CCargo = LanzarSQL_String("Select cCcargos from clientes where ccliente=" & cod_cliente, "cn")
                End If
                If CodigoColegiado = 0 And cod_cliente = 0 Then
                    Seguir = True
                    TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & numfac & " no tiene asociada un titular válido "
                End If

                paso = "- " & "Comprobando  "
                ' Consecutive rows with the same Factura value form one invoice, and each must
                ' share holder with the row before it. Every row must share Linea with the row
                ' before it. A number that reappears after a different one starts a new invoice.
                If numfac = numfac_act Then
                    If CodigoColegiado_act <> CodigoColegiado Then
                        TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & numfac & "Error en la misma factura distintos titulares"
                        Seguir = True
                    End If
                    If cod_cliente_act <> cod_cliente Then
                        TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & numfac & "Error en la misma factura distintos titulares"
                        Seguir = True
                    End If

                Else
                    ' A change of invoice number prints the previous invoice's summary and
                    ' restarts its base. For example, Factura values 5,5,7 give numfac_total 2,
                    ' and the message for 5 is printed when the first 7 arrives.
                    If mensaje <> "" Then
                        TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & mensaje

                    End If
                    base = 0
                    numfac_total = numfac_total + 1
                End If
                ' Linea is empty only on the first accepted row, so that row skips this check.
                If Linea <> "" AndAlso Linea <> Rw_Ex.Item("Linea") Then
                    TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & numfac & "Error todas las facturas han de ir a la misma Linea de Facturación"
                    Seguir = True
                End If

                paso = "- " & "Comprobandoy recupero codigo colegiado"
                ' These remember the current row so the next row can be checked against it.
                numfac_act = numfac
                CodigoColegiado_act = CodigoColegiado
                cod_cliente_act = cod_cliente

                sqlss = ""

                CodCuentacont = Rw_Ex.Item("Cod.CuentaContable")
                ' An empty concept code is treated as 0, which means the free text in OtroConcepto
                ' is used instead of a CONCEPTOS lookup.
                If CodCuentacont = "" Then CodCuentacont = 0
                rw.Item("fvcsubcuenta") = CodCuentacont
                Dim Desc_CC As String
                Desc_CC = ""
                Dim CodCuentacont1 As String
                CodCuentacont1 = ""

                If CodCuentacont <> 0 Then
                    sqlss = "Select * from CONCEPTOS WHERE CODCONCEPTO=@codconcepto"
                    Dim SqlCommand As SqlCommand = New SqlCommand(sqlss, cn)
                    SqlCommand.Parameters.AddWithValue("@codconcepto", Rw_Ex.Item("Cod.CuentaContable"))
                    Dt_Conceptos = New DataTable
                    Dt_Conceptos.Load(SqlCommand.ExecuteReader())
                    Dt_Conceptos.TableName = "CONCEPTOS"

                    ' If several rows match, the last one's values win. If none match, both
                    ' strings stay empty and are reported below.
                    For Each Rw_Conceptos In Dt_Conceptos.Rows
                        Desc_CC = Rw_Conceptos.Item("Descripcion")
                        CodCuentacont1 = Rw_Conceptos.Item("CuentaContable")
                    Next
                    Dt_Conceptos = Nothing
                    SqlCommand = Nothing
                    If Desc_CC <> "" Then
                        rw.Item("Concepto") = Desc_CC
                    Else
                        TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & numfac & "Error en CONCEPTO INVÁLIDO"
                        Seguir = True

                    End If

                    If CodCuentacont1 <> "" Then
                        rw.Item("FVCCuentaContable") = CodCuentacont1
                    Else
                        TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & numfac & "Error en CUENTA CONTABLE INVÁLIDA"
                        Seguir = True
                    End If
                Else

                    ' Without a concept code, the concept is the upper-cased free text and no
                    ' ledger account is stored.
                    textHTML = Rw_Ex.Item("OtroConcepto")

                    rw.Item("Concepto") = UCase(textHTML)
                    rw.Item("FVCCuentaContable") = DBNull.Value

                End If

                sqlss = "Select * from [_adm_formaspago] WHERE clave=@clave"

                Dim SqlCommand2 As SqlCommand = New SqlCommand(sqlss, cn)
                SqlCommand2.Parameters.AddWithValue("@clave", Rw_Ex.Item("FormaPago"))
                Dt_Conceptos = New DataTable
                Dt_Conceptos.Load(SqlCommand2.ExecuteReader())
                Dt_Conceptos.TableName = "formaspago"

                ' An unknown FormaPago key leaves FormaPagoDesc empty, which is reported as an
                ' invalid payment method.
                For Each Rw_Conceptos In Dt_Conceptos.Rows
                    FormaPagoDesc = Rw_Conceptos.Item("FormaPago")

                Next

                Dt_Conceptos = Nothing
                SqlCommand2 = Nothing

                If FormaPagoDesc <> "" Then

                    PagadoHTML = FormaPagoDesc

                    'PAGADO
                    textHTML = UCase(FormaPagoDesc)
                    ' Every branch leaves the invoice unpaid. Only "CARGO EN CUENTA" turns on the
                    ' electronic remittance flag and adds the holder's charge account to the
                    ' stored text.
                    Select Case textHTML

                        Case "CARGO EN CUENTA"
                            PagadoHTML = "Cargo en Cuenta: " & CCargo
                            'lo pasamos a No pagadas siempre
                            PagadoYN = False
                            RemElect = True

                        Case "PENDIENTE"
                            PagadoYN = False
                            RemElect = False

                        Case Else
                            PagadoYN = False
                            RemElect = False

                    End Select

                    'rw al añadir se pone el valor por defecto del campo que es false
                    rw.Item("FVCFormaPago") = PagadoHTML

                    rw.Item("Pagado") = PagadoYN
                    rw.Item("RemesaElectronica") = RemElect

                Else
                    TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & numfac & "Error en forma pago inválida"
                    Seguir = True

                End If

                sqlss = "Select * from [_adm_facturaciontablas] WHERE linea=@linea"
                ' Linea is updated here, so the next row is compared against this row's value.
                Linea = Rw_Ex.Item("Linea")

                Dim SqlCommand3 As SqlCommand = New SqlCommand(sqlss, cn)
                SqlCommand3.Parameters.AddWithValue("@linea", Rw_Ex.Item("Linea"))
                Dt_Conceptos = New DataTable
                Dt_Conceptos.Load(SqlCommand3.ExecuteReader())
                Dt_Conceptos.TableName = "facturaciontablas"
                tablaF = ""
                For Each Rw_Conceptos In Dt_Conceptos.Rows
                    ' tablaF is overwritten on every row. Because every row must share one Linea,
                    ' the value left after the loop is the target table passed on to the import.
                    tablaF = Rw_Conceptos.Item("TablaFacturasReal")
                    rw.Item("NumFactCompleto") = Rw_Conceptos.Item("NumFactCompleto")
                    rw.Item("FVCAbono") = Rw_Conceptos.Item("Abono")

                Next

                Dt_Conceptos = Nothing
                SqlCommand3 = Nothing


                If tablaF = "" Then
                    'segun esto denegamos todo el proceso
                    TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & numfac & "Error en Linea de Facturación elegida"
                    Seguir = True
                End If
                paso = "- " & "Comprobando  base y iva"
                ' An empty Base counts as 0. The base is added both to the current invoice (base)
                ' and to the whole file (Baseant).
                If Rw_Ex.Item("Base") <> "" Then
                    baseFact = Rw_Ex.Item("Base")
                Else
                    baseFact = 0
                End If
                Baseant = Baseant + baseFact

                base = base + baseFact

                ' Rebuilt on every row, so it always holds the running total of the current
                ' invoice. For example, bases 100 and 50 on invoice 5 give "Base total de 150".
                mensaje = "Factura Nº " & numfac & " Base total de " & base

                rw.Item("Importe") = baseFact

                If Rw_Ex.Item("IVA") <> "" Then
                    rw.Item("IVA") = Rw_Ex.Item("IVA")
                Else
                    rw.Item("IVA") = 0
                End If

                If Rw_Ex.Item("IRPF") <> "" Then
                    rw.Item("IRPF") = Rw_Ex.Item("IRPF")
                Else
                    rw.Item("IRPF") = 0
                End If

                If Rw_Ex.Item("Fact.Rectificada") <> "" Then
                    rw.Item("fvcrectificada") = Rw_Ex.Item("Fact.Rectificada")
                Else
                    rw.Item("fvcrectificada") = 0
                End If

                rw.Item("FVCCONTABILIZADA") = 0

                rw.Item("NumContrato") = 0

                ' Counts only rows that passed the numeric Factura check, so the final
                ' "PROCESADAS" figure excludes skipped rows.
                numlinea = numlinea + 1
siguienteex:

            Next


            ' FIN En caso de error no insertar nada
            If Seguir = False Then
                TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & mensaje
                TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & "------------"
                TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & "Total de facturas " & numfac_total & " Importe Base total de " & Baseant
                TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & "PROCESADAS " & numlinea & " LINEAS"
                cmdImportarExcel.Enabled = True
                cmdImportarExcel.BackColor = G_colorBotonesNormal
                F_TablaFacturas = tablaF

            Else

                TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & "ERROR en el fichero de validación. "
                TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & "fin del proceso. "
            End If

        Catch EX As Exception
            ' An exception ends validation without enabling the import button, so rows already
            ' added to ExcelGENERICO are never inserted.
            TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & EX.Message
        End Try

        TXTMENSAJES.Visible = True
        Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Requires a successful validation first, since it reads F_TablaFacturas and ExcelGENERICO,
    ''' both set by ValidarExcel_borrar.
    ''' </summary>
    Private Sub cmdImportarExcel_Click(sender As Object, e As EventArgs) Handles cmdImportarExcel.Click

        Dim da As SqlDataAdapter
        Dim myDataSet As New DataSet
        Dim UltimoNum As Long = 0
        Dim NumFact As Long = 0
        Dim nombreColumna As String = ""
        Try

            ' CREAMOS EL DATAADAPTER Y EL DATASET
            Dim objetoDato As String
            'TABLA FACTURAS
            '  RECORREMOS EL DATASET Y EL DATATABLe DEL FICHERO DESTINO
            '   GENERAR UNA FACTURA POR ASIENTO OBLIGATORIO
            objetoDato = "Select [NumFact],[CodColegiado],[Concepto],[Importe],[Fecha],[RemesaElectronica],[iva],[pagado],[NumContrato],[Irpf],[FVCformapago],[FVCcontabilizada],[FVCCliente],[FVCSubcuenta],[FVCAbono],[FVCCuentaContable],fvcrectificada from " & F_TablaFacturas

            da = New SqlDataAdapter(objetoDato, cn)
            ' Fill loads the target table's existing rows as well. Only the rows added below are
            ' new, so Update inserts only those.
            da.Fill(myDataSet, "TABLA1")

            'Construyo y defino las instrucciones SelectCommand InsertCommand

            Dim cmdBuilder As SqlCommandBuilder = New SqlCommandBuilder(da)

            da.InsertCommand = cmdBuilder.GetInsertCommand()


            ' New invoice numbers continue from the table's current maximum.
            UltimoNum = LanzarSQL_Long("select max(numfact) from " & F_TablaFacturas, "cn")

            For Each Rw As DataRow In myDataSetGENERICOExcel.Tables("ExcelGENERICO").Rows

                Dim myDataRow As DataRow
                myDataRow = myDataSet.Tables("TABLA1").Rows.Add()

                ' The file's own numbers are not kept; each change of number takes the next free
                ' one. For example, a maximum of 120 and file numbers 5,5,7 become 121,121,122.
                If NumFact <> Rw.Item("NumFact") Then
                    UltimoNum = UltimoNum + 1
                End If

                NumFact = Rw.Item("NumFact")

                ' Columns are copied by name from the validated row, except NumFact and Fecha,
                ' which are replaced with the new number and the server date.
                For Each prop As DataColumn In myDataSet.Tables("TABLA1").Columns
                    nombreColumna = prop.ColumnName

                    Select Case prop.ColumnName
                        Case "NumFact"

                            myDataRow.Item("NumFact") = UltimoNum

                        Case "Fecha"

                            myDataRow.Item("fecha") = G_FechaServidor_S

                        Case "SSMA_TimeStamp"
                            GoTo saltar

                        Case Else
                            ' Null source values are skipped, so the target row keeps its default
                            ' for that column.
                            If Not (IsDBNull(Rw.Item(prop.ColumnName))) Then
                                myDataRow.Item(prop.ColumnName) = Rw.Item(prop.ColumnName)
                            End If

                    End Select
saltar:
                Next

            Next

            ' The button is disabled before Update runs, so it stays disabled even if the insert
            ' fails.
            cmdImportarExcel.Enabled = False
            cmdImportarExcel.BackColor = G_colorBotonesDeshabilitado

            nombreColumna = "TODOS INSERTADOS"

            ' Sends every added row to the database through the generated INSERT command.
            da.Update(myDataSet, "TABLA1")

            ' Each line is put in front of the existing text. The final order therefore reads:
            ' blank line, dashes, "fin del proceso", then the last invoice number, then the
            ' validation log.
            TXTMENSAJES.Text = "Ultima factura insertada: " & UltimoNum & vbNewLine & TXTMENSAJES.Text

            TXTMENSAJES.Text = "fin del proceso. " & vbNewLine & TXTMENSAJES.Text
            TXTMENSAJES.Text = "----------------" & vbNewLine & TXTMENSAJES.Text

            TXTMENSAJES.Text = vbNewLine & TXTMENSAJES.Text


        Catch ex As Exception
            ' nombreColumna holds the last column reached, which helps locate the value that
            ' failed during copying.
            MsgBox("Incidencia-74" & vbNewLine & "En el campo: " & nombreColumna)
            AlmacenarERROR("Incidencia-74" & vbNewLine & "En el campo: " & nombreColumna, ex.Message, "ListadosFacturas - cmdImportarExcel_Click", False)

        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim PathFichero As String
        Try

            PathFichero = NuevoFicheroTemporal("csv")

            FileOpen(3, PathFichero, OpenMode.Output)
            ' Writes only the header line. These names are the ones ValidarExcel_borrar looks up,
            ' so a user can fill in this file and then validate it.
            PrintLine(3, "Factura;Cod.Colegiado;Cod.Cliente;Cod.CuentaContable;BASE;IVA;IRPF;Linea;FormaPago;Fact.Rectificada;OtroConcepto")


            FileClose(3)
            ' Opens the file with whatever program the system associates with .csv files.
            Process.Start(PathFichero)


        Catch ex As Exception
            ' Any failure, including from Process.Start, is shown as the file-already-open
            ' message.
            MsgBox("Tiene abierto un fichero con el mismo nombre, debe cerrarlo para continuar")
        End Try

    End Sub

    Private Sub txtImporte_TextChanged_1(sender As Object, e As EventArgs) Handles txtImporte.TextChanged

    End Sub

End Class

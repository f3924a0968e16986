Imports System.Data.SqlClient
Partial Public Class econ_BusquedaCobros_v2
    Inherits System.Windows.Forms.Form

    '##########################################################################################################################################
    'AÑADIDO 30-12-2014
    'SE AÑADE UNA NUEVA COLUMNA, A ESTE NUEVO INFORME Y A LA TABLA REMESAS SE LE AÑADE UN NUEVO CAMPO POR CONVENIO
    'ESTA COLUMNA DE LA TABLA REMESAS SE LLAMA  RCuentaSalida, es un varchar(50) pero solo igualaremos a COLEGIO2 para identificar los pagos 
    'realizados por el contable con la cuenta transitoria para dar salida a los ingresos
    'SE AÑADE LÍNEA DONDE SE MUESTRA ESA COLUMNA CUENTASALIDA
    '##########################################################################################################################################

    Private Sub rellenar_flexgrid_Busquedas(ByVal vSQL1 As String, ByVal VSQL2 As String,
                                            ByVal vSQL3 As String, ByVal vSQL4 As String, ByVal vSQL5 As String, ByVal vSQL6 As String)
        'LA IDEA SERIA: mediante una select cargar los valores en un data table para despues trabajar con ellos
        Dim rsaux As New System.Data.DataTable
        ' rsaux holds the search result, while rsaux1 is rebuilt for each result row to look up
        ' the client or colegiado code, name and policy.
        Dim rsaux1 As New System.Data.DataTable
        Dim sqlcmd1 As SqlClient.SqlCommand
        Dim sqlcmdaux As SqlClient.SqlCommand
        Dim max_descripcion As String
        Dim cade As String = ""
        Dim cvictima As String = ""
        Dim clave As Integer
        Dim nombrevictima As String = ""
        Dim formapago As String = ""
        Dim importe As String = ""
        Dim pagado As Boolean = False
        Dim fpagado As String = ""
        Dim banco As String = ""
        Dim concepto As String = ""
        Dim contabilizado As String
        Dim fcontabilizado As String
        Dim pendiente As Boolean
        Dim fpendiente As String
        Dim fpendienteREAL As String
        Dim concepto_remesa As String
        Dim max_concepto As String
        Dim TextoCuentaSalida As String
        Dim isanulado As Boolean
        Dim NumRemesa As Integer
        Dim num_resultados As Integer = 0

        ' Fills DGridRemesas from a query split into six fragments. It fills the combos once, runs
        ' the query, looks up a name for each row and pushes the row into the grid as positional
        ' values. It then colors the grid and shows the amount total and the row count. Any
        ' exception here shows a message and logs both the error and the full query.
        Try
            ' Rows from the previous search are cleared, but columns added earlier, such as
            ' Poliza, stay.
            DGridRemesas.Rows.Clear()
            '================================================
            'Check si está rellena la combo del nivel1
            '================================================
            If Me.FormaPago.Items.Count <= 0 Then
                ' The payment-method list is built only while the combo is empty, so later calls
                ' skip this whole block, banks included. The province prefix changes the items: GR
                ' gets Saldo Histórico in place of XCuenta Personal, AL gets three compensation
                ' methods, and TE and AS get one extra entry each.
                Me.FormaPago.Items.Add("Cargo Cuenta Bancaria")
                Me.FormaPago.Items.Add("Transferencia")
                Me.FormaPago.Items.Add("Paypal")
                Me.FormaPago.Items.Add("TPV Virtual")
                Me.FormaPago.Items.Add("TPV Físico")
                Me.FormaPago.Items.Add("Caja")
                Me.FormaPago.Items.Add("Talón")
                If G_ProvinciaColegio_Prefijo = "GR" Then
                    Me.FormaPago.Items.Add("Saldo Histórico")
                Else
                    Me.FormaPago.Items.Add("XCuenta Personal")
                End If
                If G_ProvinciaColegio_Prefijo = "AL" Then
                    Me.FormaPago.Items.Add("Compensación COATEC")
                    Me.FormaPago.Items.Add("Compensación FUNDACIÓN")
                    Me.FormaPago.Items.Add("Compensación COLEGIO")
                End If
                If G_ProvinciaColegio_Prefijo = "TE" Then
                    Me.FormaPago.Items.Add("Caja La Palma")
                End If
                If G_ProvinciaColegio_Prefijo = "AS" Then
                    Me.FormaPago.Items.Add("Caja Gijón")
                End If
                '================================================
                'Rellenamos la combo de banco
                '================================================

                Me.Banco.Items.Add("-")
                Dim sqlcmdaux3 As SqlClient.SqlCommand
                ' The bank list starts with a "-" entry, the same value a result row shows when
                ' Rbanco is null, followed by the non-null bank names in alphabetical order.
                sqlcmdaux3 = New SqlClient.SqlCommand("Select gbbanco from bancos order by gbbanco", cn)
                Dim rsauxbanc As New DataTable
                ' A failure here is only logged, so the search below still runs with whatever
                ' banks were loaded.
                Try
                    rsauxbanc.Load(sqlcmdaux3.ExecuteReader)
                    For Each rw As DataRow In rsauxbanc.Rows
                        If IsDBNull(rw.Item("gbbanco")) = False Then
                            Me.Banco.Items.Add(rw.Item("gbbanco"))
                        End If
                    Next
                    rsauxbanc = Nothing
                    sqlcmdaux3 = Nothing
                Catch ex As Exception
                    '04-09-2015
                    AlmacenarERROR("Incidencia-M1", ex.Message, "econ_BusquedaCobros_ComboBancos", False)
                End Try
            End If

            ' The six fragments are joined in order with no separator, so the caller must supply
            ' the spaces and keywords that make one valid statement. max_descripcion keeps the
            ' same text for the substring tests below.
            sqlcmd1 = New SqlClient.SqlCommand(vSQL1 & VSQL2 & vSQL3 & vSQL4 & vSQL5 & vSQL6, cn)
            max_descripcion = vSQL1 & VSQL2 & vSQL3 & vSQL4 & vSQL5 & vSQL6
            'AÑADIDO CONVENIO TANTO EN FACTURAS COMO EN COBROS, UNA NUEVA COLUMNA QUE CONTENDRÁ %MUSAATP en la RLINEA para facturas 
            ' %MUSAATP en la RCONCEPTO1 para la tabla remesas
            If max_descripcion.Contains("rlinea like '%MUSAATP") _
            Or max_descripcion.Contains("rlinea like '%musaatp") _
            Or max_descripcion.Contains("rlinea like '%factmusaat") _
            Or max_descripcion.Contains("rlinea like '%FACTMUSAAT") _
            Or max_descripcion.Contains("RCuentaSalida like '%COLEGIO2") _
            Or max_descripcion.Contains("RCuentaSalida like '%colegio2") Then
                ' The Poliza column is added only when the query text holds one of the listed
                ' filter fragments in exactly upper or lower case. The existence check keeps it
                ' from being added twice.
                If DGridRemesas.Columns("Poliza") Is Nothing Then
                    DGridRemesas.Columns.Add("Poliza", "Póliza")
                End If
            End If
            rsaux.Load(sqlcmd1.ExecuteReader)
            rsaux.TableName = "TABLALECTURA"
            ' num_resultados comes from the loaded table, so it matches the number of grid rows
            ' added below.
            num_resultados = rsaux.Rows.Count
            'recuperamos la descripcion, y tanto victima como colegiado en caso de pertenecer recuperamos el nº de poliza
            For Each rad As DataRow In rsaux.Rows
                '=====================================================
                'Paso0: Motivo, comprobamos si es cliente o colegiado
                '=====================================================
                If IsDBNull(rad.Item("Rcliente")) = False Then
                    ' A non-zero Rcliente means a client, looked up by Rcliente. Zero or null
                    ' falls back to the colegiados table, looked up by ROrigen. The client query
                    ' returns an empty npoliza.
                    If rad.Item("Rcliente") <> 0 Then
                        'buscamos en la tabla clientes
                        cade = "Select CCliente as COD, nombre,  '' as npoliza from Clientes where CCliente=@cliente"
                    Else
                        cade = "Select CColegiadoOficial as COD, nombre, npoliza from Colegiados where CColegiado=@origen"
                    End If
                Else
                    cade = "Select CColegiadoOficial as COD, nombre, npoliza from Colegiados where CColegiado=@origen"
                End If
                sqlcmdaux = New SqlClient.SqlCommand(cade, cn)
                ' Both parameters are always added as text, and each query uses only the one it
                ' names.
                sqlcmdaux.Parameters.AddWithValue("@cliente", rad.Item("Rcliente").ToString())
                sqlcmdaux.Parameters.AddWithValue("@origen", rad.Item("ROrigen").ToString())
                rsaux1 = New DataTable
                rsaux1.Load(sqlcmdaux.ExecuteReader)
                rsaux1.TableName = "TABLALECTURAAUX"
                Dim poliza_col As String = ""
                cvictima = ""
                nombrevictima = ""
                ' With several matches the last row wins, and with none the code, name and policy
                ' stay empty.
                For Each rad1 As DataRow In rsaux1.Rows
                    cvictima = rad1.Item("COD")
                    nombrevictima = rad1.Item("Nombre")
                    If IsDBNull(rad1.Item("npoliza")) = False Then
                        poliza_col = rad1.Item("npoliza")
                    End If
                Next
                rsaux1 = Nothing
                sqlcmdaux = Nothing
                ' Each per-row value is reset here so that a null column does not show the
                ' previous row's data.
                fcontabilizado = ""
                fpendiente = ""
                contabilizado = ""
                pendiente = False
                concepto_remesa = ""
                TextoCuentaSalida = ""
                isanulado = False
                max_concepto = ""
                concepto_remesa = ""
                fpendienteREAL = ""
                pendiente = False
                fpendiente = "" 'Fecha en la que pasa a pendiente
                contabilizado = False
                fcontabilizado = ""
                formapago = "" 'Recupero la forma de pago porque luego si es Pendiente de Devolucion no debo meter 
                'el importe a efectos de la suma columna doble totalizador
                banco = "-" 'Leemos banco directamente de la remesa
                concepto = "" 'Leemos concepto de la remesa
                importe = ""
                pagado = False
                fpagado = ""
                '=========================================
                'rclave
                '=========================================
                If IsDBNull(rad.Item("Rclave")) = False Then
                    clave = rad.Item("Rclave")
                End If
                '===========================================
                'rformapago
                '===========================================
                If IsDBNull(rad.Item("Rformapago")) = False Then
                    formapago = rad.Item("Rformapago")
                End If
                ' Turns the stored PayPal spelling into Paypal, the item text used in the
                ' FormaPago combo.
                If formapago = "PayPal" Then formapago = "Paypal"
                '===========================================
                'clavefactura
                '===========================================
                If IsDBNull(rad.Item("RClavefactura")) = False Then
                    Dim clavefac = rad.Item("RClavefactura")
                End If
                '===================================
                'rimporte
                '===================================
                If IsDBNull(rad.Item("RImporte")) = False Then
                    ' The amount is kept as formatted text, e.g. 1234.5 becomes 1,234.50 with the
                    ' current culture's separators, and a null amount leaves it empty.
                    importe = Format(rad.Item("RImporte"), "##,##0.00")
                End If
                If IsDBNull(rad.Item("RPagado")) = False Then
                    pagado = rad.Item("RPagado")
                End If
                '===========================================
                'Rfechapago
                '===========================================
                If IsDBNull(rad.Item("Rfechapago")) = False Then
                    fpagado = Format(rad.Item("Rfechapago"), "dd/MM/yyyy")
                End If
                '==========================================
                'Rbanco
                '==========================================
                If IsDBNull(rad.Item("Rbanco")) = False Then
                    banco = rad.Item("Rbanco")
                Else
                    banco = "-"
                End If
                If IsDBNull(rad.Item("RfechaCreacion")) = False Then
                    ' The creation date is what feeds xfechacontabilizado, column 7 of the grid.
                    fcontabilizado = Format(rad.Item("RfechaCreacion"), "dd/MM/yyyy")
                End If
                If IsDBNull(rad.Item("Rcobrocontabilizado")) = False Then
                    contabilizado = rad.Item("Rcobrocontabilizado")
                End If

                If IsDBNull(rad.Item("Rfechacobrocontabilizado")) = False Then
                    ' Rfechacobrocontabilizado feeds fpendiente, which lands in column 11, right
                    ' after the booked flag.
                    fpendiente = Format(rad.Item("Rfechacobrocontabilizado"), "dd/MM/yyyy")
                End If

                If IsDBNull(rad.Item("RDevolucionPendiente")) = False Then
                    pendiente = rad.Item("RDevolucionPendiente")
                End If

                If IsDBNull(rad.Item("RFechadevolucion")) = False Then
                    fpendienteREAL = Format(rad.Item("RFechadevolucion"), "dd/MM/yyyy")
                End If

                If IsDBNull(rad.Item("Rconcepto1")) = False Then
                    concepto_remesa = rad.Item("Rconcepto1")
                End If

                If IsDBNull(rad.Item("rdevolucion")) = False Then
                    ' rdevolucion goes into max_concepto, which is passed to the grid after
                    ' rpendiente.
                    max_concepto = rad.Item("rdevolucion")
                End If
                If IsDBNull(rad.Item("Rnumremesa")) = False Then
                    NumRemesa = rad.Item("Rnumremesa")
                Else
                    ' The text "0" is implicitly converted to the Integer 0.
                    NumRemesa = "0"
                End If
                If IsDBNull(rad.Item("rtipoorigen")) = False Then
                    ' For TRANSFERENCIA rows the remittance column shows Rcctransferencia instead
                    ' of Rnumremesa, or 0 when that is null.
                    If rad.Item("rtipoorigen") = "TRANSFERENCIA" Then
                        If IsDBNull(rad.Item("Rcctransferencia")) = False Then
                            NumRemesa = rad.Item("Rcctransferencia")
                        Else
                            NumRemesa = "0"
                        End If
                    End If
                End If

                Dim NumRemesaDev As Integer
                If IsDBNull(rad.Item("Rnumremesadevolucion")) = False Then
                    NumRemesaDev = rad.Item("Rnumremesadevolucion")
                Else
                    NumRemesaDev = "0"
                End If
                If IsDBNull(rad.Item("RCuentaSalida")) = False Then
                    TextoCuentaSalida = rad.Item("RCuentaSalida")
                End If
                If IsDBNull(rad.Item("anulado")) = False Then
                    isanulado = rad.Item("anulado")
                End If
                ' rpendiente stays Nothing when the column is null, so its grid cell is left empty
                ' rather than false.
                Dim rpendiente As Object = Nothing
                If IsDBNull(rad.Item("rpendiente")) = False Then
                    rpendiente = rad.Item("rpendiente")
                End If
                Dim xfechapago As Date
                Dim xfechacontabilizado As Date
                Dim xfechapendiente As Date
                Dim xfechadevolucion As Date
                ' Each date string is turned back into a Date using the current culture. An empty
                ' one becomes 01/01/0001, the minimum Date, which serves as a no-date marker that
                ' the coloring pass below hides.
                If String.IsNullOrEmpty(fpagado) = False Then
                    xfechapago = fpagado
                Else
                    xfechapago = "01/01/0001"
                End If

                If String.IsNullOrEmpty(fcontabilizado) = False Then
                    xfechacontabilizado = fcontabilizado
                Else
                    xfechacontabilizado = "01/01/0001"
                End If
                If String.IsNullOrEmpty(fpendiente) = False Then
                    xfechapendiente = fpendiente
                Else
                    xfechapendiente = "01/01/0001"
                End If
                '04-07-2016 PARA DEVOLUCIONES PENDIENTES
                If String.IsNullOrEmpty(fpendienteREAL) = False Then
                    xfechadevolucion = fpendienteREAL
                Else
                    xfechadevolucion = "01/01/0001"
                End If
                'AÑADIDO 18-4-2012
                'AÑADIMOS LA POSIBLE POLIZA DE COLEGIADOS
                'LAVICTIMA Y COLEGIADOS
                'AÑADIDO CONVENIO TANTO EN FACTURAS COMO EN COBROS, UNA NUEVA COLUMNA QUE CONTENDRÁ %MUSAATP en la RLINEA para facturas 
                ' %MUSAATP en la RCONCEPTO1 para la tabla remesas
                If max_descripcion.Contains("rlinea like '%MUSAATP") _
                Or max_descripcion.Contains("rlinea like '%musaatp") _
                Or max_descripcion.Contains("rlinea like '%factmusaat") _
                Or max_descripcion.Contains("rlinea like '%FACTMUSAAT") _
                Or max_descripcion.Contains("RCuentaSalida like '%COLEGIO2") _
                Or max_descripcion.Contains("RCuentaSalida like '%colegio2") Then
                    ' The values are positional and follow the grid's column order: key 0, code 1,
                    ' name 2, concept 3, payment method 4, bank 5, amount 6, created 7, paid 8,
                    ' payment date 9, booked 10, pending date 11, remittance 12, pending return
                    ' 13, return date 14, then return remittance, exit account, voided, rpendiente
                    ' and rdevolucion. The policy is added last only in this branch.
                    DGridRemesas.Rows.Add(clave, cvictima, nombrevictima, concepto_remesa, formapago, banco, importe, xfechacontabilizado, pagado,
                                          xfechapago, contabilizado, xfechapendiente, NumRemesa, pendiente, xfechadevolucion,
                                          NumRemesaDev, TextoCuentaSalida,
                                          isanulado, rpendiente, max_concepto, poliza_col)
                Else
                    ' Without the Poliza filter the same values are passed, just without the
                    ' policy.
                    DGridRemesas.Rows.Add(clave, cvictima, nombrevictima,
            concepto_remesa, formapago, banco, importe, xfechacontabilizado, pagado, xfechapago, contabilizado, xfechapendiente, NumRemesa, pendiente, xfechadevolucion, NumRemesaDev, TextoCuentaSalida, isanulado, rpendiente, max_concepto)
                End If

            Next
            '================================================
            'AÑADIDO 27/06/2013
            ' Poner las filas contabilizadas en GRIS CLARO
            '================================================
            Dim sumaimporte As Double = 0
            For Each row As DataGridViewRow In DGridRemesas.Rows
                ' Booked rows (the Cont column) get a light gray background.
                If CType(row.Cells("Cont").Value, Boolean) Then
                    row.DefaultCellStyle.BackColor = Color.LightGray
                End If
                ' A 01/01/0001 date is hidden by painting its text white, or light gray on booked
                ' rows so it blends with the background. The CellEnter handler shows it again in
                ' black.
                If row.Cells("FechaPago").Value = "01/01/0001" Then
                    row.Cells("FechaPago").Style.ForeColor = Color.White
                    If CType(row.Cells("Cont").Value, Boolean) Then
                        row.Cells("FechaPago").Style.ForeColor = Color.LightGray

                    End If
                End If
                If row.Cells("fcont").Value = "01/01/0001" Then
                    row.Cells("fcont").Style.ForeColor = Color.White
                    If CType(row.Cells("Cont").Value, Boolean) Then
                        row.Cells("fcont").Style.ForeColor = Color.LightGray

                    End If
                End If
                If row.Cells("fdevol").Value = "01/01/0001" Then
                    row.Cells("fdevol").Style.ForeColor = Color.White
                    If CType(row.Cells("Cont").Value, Boolean) Then
                        row.Cells("fdevol").Style.ForeColor = Color.LightGray

                    End If
                End If

                ' Column 6 holds the formatted amount text, which is converted back to a number
                ' for the total.
                sumaimporte += row.Cells(6).Value
            Next
            ' Assigning the formatted text back to the Double rounds the total to two decimals,
            ' e.g. 1234.567 becomes 1234.57, and the label then shows it in the current culture's
            ' currency format.
            sumaimporte = Format(sumaimporte, "##,##0.00")
            lblsumaimporte.Text = "Total Importe: " & sumaimporte.ToString("C")
            lbl_Resultados.Visible = True
            lbl_Resultados.Text = "Total Resultados: " & num_resultados
        Catch ex As Exception
            ' Err.Number and Err.Description describe the caught exception, and the query text is
            ' logged separately so the failing statement can be read.
            Dim strerror = "Incidencia: " & Err.Number & " " & Err.Description
            MsgBox(strerror, MsgBoxStyle.Critical, "GESCOAAT")
            AlmacenarERROR("Incidencia-87", strerror, "FALLO FUNCION BUSQUEDA EN fbusquedas2", False) '28-12-2015
            AlmacenarERROR("Incidencia-87-BIS", vSQL1 & VSQL2 & vSQL3 & vSQL4 & vSQL5 & vSQL6, "FALLO FUNCION BUSQUEDA EN fbusquedas2", False) '28-12-2015
        End Try
        rsaux = Nothing
        sqlcmd1 = Nothing

    End Sub
    ''' <summary>
    ''' Reveals a hidden no-date value when the user enters the payment date or return date column,
    ''' matched by header text.
    ''' </summary>
    Private Sub DGridRemesas_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DGridRemesas.CellEnter
        'PONEMOS LAS LETRAS NEGRAS EN UNA COLUMNA DE FECHAS QUE TIENE LETRAS BLANCAS POR INICIALIZAR A 01/01/0001
        Dim str As String = DGridRemesas.Columns(e.ColumnIndex).HeaderText
        ' The color is set on the current row and is not reset when the cell is left, so a
        ' revealed date stays black.
        Dim selectedrowindex As Integer = DGridRemesas.CurrentRow.Index

        If str.Equals("F. Cobro") Then
            ' Cells 9 and 14 are the payment date and return date positions used in Rows.Add.
            DGridRemesas.Rows(selectedrowindex).Cells(9).Style.ForeColor = Color.Black
        End If
        If str.Equals("F.Devolución") Then
            DGridRemesas.Rows(selectedrowindex).Cells(14).Style.ForeColor = Color.Black
        End If
    End Sub
    Private Sub DGridRemesas_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles DGridRemesas.EditingControlShowing
        'PARA PERMITIR la edición de contenido de las celdas, con la selección del texto a modificar
        If TypeOf e.Control Is ComboBox Then
            Dim cb As ComboBox = TryCast(e.Control, ComboBox)
            ' The DropDown style lets the user type text in a combo cell instead of only choosing
            ' a listed item.
            cb.DropDownStyle = ComboBoxStyle.DropDown
        End If
    End Sub
    Private Sub txt_busqueda0_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda0.KeyPress
        'Si se ha pulsado intro, ejecuta la búsqueda.

        If e.KeyChar = Chr(13) Then
            BuscarRegistros()
            e.Handled = True
        End If
    End Sub
    Private Sub txt_busqueda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda1.KeyPress
        'Si se ha pulsado intro, ejecuta la búsqueda.

        If e.KeyChar = Chr(13) Then
            BuscarRegistros()
            e.Handled = True
        End If
    End Sub
    Private Sub txt_busqueda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda2.KeyPress
        'Si se ha pulsado intro, ejecuta la búsqueda.

        If e.KeyChar = Chr(13) Then
            BuscarRegistros()
            e.Handled = True
        End If
    End Sub
    Private Sub txt_busqueda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda3.KeyPress
        'Si se ha pulsado intro, ejecuta la búsqueda.

        If e.KeyChar = Chr(13) Then
            BuscarRegistros()
            e.Handled = True
        End If
    End Sub
    Private Sub txt_busqueda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda4.KeyPress
        'Si se ha pulsado intro, ejecuta la búsqueda.

        If e.KeyChar = Chr(13) Then
            BuscarRegistros()
            e.Handled = True
        End If
    End Sub
    Private Sub txt_busqueda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda5.KeyPress
        'Si se ha pulsado intro, ejecuta la búsqueda.

        If e.KeyChar = Chr(13) Then
            BuscarRegistros()
            e.Handled = True
        End If
    End Sub
    Private Sub cmdSalir_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub


    Private Sub cmdCobros_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' ShowDialog blocks until that form is closed.
        econ_CobroSinFactura_v2.ShowDialog()
    End Sub
    ''' <summary>
    ''' Runs on UserDeletingRow, before the grid removes the row, and setting e.Cancel keeps the
    ''' row. A No answer cancels. A booked row (cell 10) can be deleted only when
    ''' G_Nivel_Contabilidad is set, and is otherwise cancelled. In the remaining cases the Remesas
    ''' row whose rclave is in cell 0 is deleted, and the grid removes its row once the handler
    ''' returns.
    ''' </summary>
    Private Sub DataGridView3_UserDeletedRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DGridRemesas.UserDeletingRow
        Try
            'Cuando eliminamos una linea
            Dim respuesta As DialogResult
            respuesta = MessageBox.Show("¿Deseas borrar el cobro seleccionado?", "Borrar Línea", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            If respuesta = Windows.Forms.DialogResult.Yes Then
                Dim selectedrowindex As Integer
                Dim cadena As String
                selectedrowindex = e.Row.Index
                Dim cadena_delete As String
                Dim registro_delete As Long
                Dim claveborrar As Long

                cadena = DGridRemesas.Rows(selectedrowindex).Cells(0).Value.ToString
                Dim value As Object 'contabilizado
                value = DGridRemesas.Rows(selectedrowindex).Cells(10).Value
                If CType(value, Boolean) = True Then
                    If G_Nivel_Contabilidad = True Then
                        ' The delete runs only when the key cell parses as a Long, so the key goes
                        ' into the statement as a number.
                        If cadena <> "" AndAlso Long.TryParse(cadena, claveborrar) Then

                            cadena_delete = "Delete from remesas where rclave=" & claveborrar
                            registro_delete = LanzarSQL(cadena_delete, "cn")
                        End If
                        MsgBox("Se ha eliminado el cobro seleccionado")
                        DGridRemesas.Refresh()
                    Else
                        MsgBox("No puede eliminar, ya se ha contabilizado el cobro")
                        e.Cancel = True
                    End If
                Else
                    If cadena <> "" AndAlso Long.TryParse(cadena, claveborrar) Then

                        cadena_delete = "Delete from remesas where rclave=" & claveborrar
                        registro_delete = LanzarSQL(cadena_delete, "cn")
                    End If
                    MsgBox("Se ha eliminado el cobro seleccionado")
                    DGridRemesas.Refresh()
                End If
            Else
                MsgBox("NO se ha borrado el cobro seleccionado")
                e.Cancel = True
            End If
        Catch ex As Exception
            ' Any exception is logged under Incidencia-C2 without a message to the user.
            AlmacenarERROR("Incidencia-C2", ex.Message, "econ_COBROS", False)
        End Try
    End Sub
End Class

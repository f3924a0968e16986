' Loads an ISO 20022 customer payment status report (a CstmrPmtStsRpt XML of rejected direct
' debits) into a grid, then marks each listed receipt as returned in the Remesas table, and
' exports the results to Excel. BuscaCarga fills DataGridView1 and the header labels, and keeps
' the report's creation time and totals in form fields. guardar has to run after BuscaCarga,
' because it reads DataGridView1 and falls back to that stored time for the return date; it puts
' matched receipts in DataGridView3 and unmatched ones in DataGridView2. DevolucionesExcel prints
' the loaded grid, ComprobanteExcel prints what guardar produced, and Corregir writes a UTF-8 copy
' of a chosen file so it can be loaded again. Two panels placed at the same spot are swapped, and
' the form resized, to move between the loading view and the result view.
Imports System.Xml
Imports System.Data.SqlClient

Public Class fDevoluciones
    ''' <summary>
    ''' Built by CargarEstructura over the Generica table, with only an insert command derived for
    ''' it.
    ''' </summary>
    Dim DA_Generica As SqlDataAdapter
    ''' <summary>
    ''' Declared without a type, so it is Object and its Tables access in guardar is late bound;
    ''' CargarEstructura replaces it on every call.
    ''' </summary>
    Dim DS_Generica = New DataSet
    ''' <summary>
    ''' Shared between BuscaCarga, which stores the report's CreDtTm text here, and guardar, which
    ''' overwrites it with the chosen return date; the value persists across loads and saves.
    ''' </summary>
    Dim fecha_devolucion_sepa As String
    ''' <summary>
    ''' Running total seeded by BuscaCarga from OrgnlCtrlSum and increased by actuImporte; shown in
    ''' Label4.
    ''' </summary>
    Dim importeTotal As Double
    ''' <summary>
    ''' Running record count seeded by BuscaCarga from OrgnlNbOfTxs and increased by one per
    ''' actuImporte call; shown in Label5.
    ''' </summary>
    Dim nRegistros As Double


    Private Sub fDevoluciones_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Both panels sit at the same point and only one is visible at a time; the size set
            ' below is the loading view, the same size Button5_Click restores.
            Panel1.Location = New Point(4, 4)
            Panel5.Location = New Point(4, 4)

            Me.Height = 375
            Me.Width = 813
            '--------------------------------------------
            ' DataView1 - DataGridView de los recibos
            '--------------------------------------------

            DataGridView1.Columns.Add("Recibo", "Recibo")
            ' These column names are the keys used through row.Cells(name) by guardar,
            ' DevolucionesExcel and ComprobanteExcel, and BuscaCarga adds its five values in this
            ' exact order, so renaming or reordering breaks those readers.
            DataGridView1.Columns.Add("Colegiado", "Colegiado")
            DataGridView1.Columns.Add("Concepto", "Concepto")
            DataGridView1.Columns.Add("Rechazo", "Rechazo")
            DataGridView1.Columns.Add("Importe", "Importe")

            '-------------------------------------------------
            ' DataView3 - DataGridView de los guardados bien
            '-------------------------------------------------

            DataGridView3.Columns.Add("Recibo", "Recibo")
            ' Order matches guardar's Rows.Add: receipt, concept, amount from the file, then the
            ' amount stored in Remesas for comparison.
            DataGridView3.Columns.Add("Concepto", "Concepto")
            DataGridView3.Columns.Add("Importe", "Importe")
            DataGridView3.Columns.Add("ImporteBDD", "ImporteBDD")

            DataGridView3.Columns("Recibo").Width = 60
            DataGridView3.Columns("Recibo").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            DataGridView3.Columns("Concepto").Width = 145
            DataGridView3.Columns("Importe").DefaultCellStyle.Format = "#,##0.00"
            DataGridView3.Columns("Importe").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView3.Columns("Importe").Width = 70
            DataGridView3.Columns("ImporteBDD").DefaultCellStyle.Format = "#,##0.00"
            DataGridView3.Columns("ImporteBDD").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView3.Columns("ImporteBDD").Width = 85

            '-------------------------------------------------
            ' DataView1 - DataGridView de los recibos a volcar
            '-------------------------------------------------
            DataGridView1.Columns("Recibo").Width = 60
            DataGridView1.Columns("Recibo").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            DataGridView1.Columns("Colegiado").Width = 155
            DataGridView1.Columns("Concepto").Width = 160
            DataGridView1.Columns("Colegiado").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DataGridView1.Columns("Importe").DefaultCellStyle.Format = "#,##0.00"
            DataGridView1.Columns("Importe").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns("Importe").Width = 70
        Catch ex As Exception
            ' A failure is only logged through AlmacenarERROR; the form still opens with whatever
            ' columns were created before it.
            AlmacenarERROR("Incidencia-lucas", ex.Message, "fDevoluciones - fDevoluciones_Load", False)
        End Try

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub SalirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalirToolStripMenuItem.Click, ToolStripMenuItem2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Parses the chosen report into DataGridView1, one row per transaction with an amount above
    ''' zero, and sets the labels and running totals; the whole body is one Try, so the first
    ''' failure stops the load, leaves rows already added in place and shows the message in label.
    ''' </summary>
    Private Sub BuscaCarga()
        Try
            ' Hides the error text from an earlier failed load; the Catch below shows it again.
            label.Visible = False
            Dim r As OpenFileDialog = New OpenFileDialog
            Dim Xmldoc As New XmlDocument()
            Dim nodoLista1, nodoLista2, listaHijos As XmlNodeList
            Dim i As Integer
            Dim nodo, subNodo, mival As XmlNode
            Dim valor, nombre, concepto As String
            Dim numCuenta, numRemesa As String
            Dim numRegistros As Integer
            Dim sumaTotal As Double
            Dim importe As Double
            Dim rechazo As String
            Dim recibo As Integer
            Dim listaIniciador, listaOrgId, listaOthr, listaId As XmlNodeList
            Dim nodoIniciador, nodoOthr, nodoId As XmlNode
            Dim listaPago, listaEstado, listaMotivo, listaCodigo, listaReferencia, listaImporte, listaInstdAmt As XmlNodeList
            Dim listaMandato, listaMndtId, listaRemesa, listaUstrd, listaDeudor, listaNombre As XmlNodeList
            Dim nodoPago, nodoMotivo, nodoCodigo, nodoImporte, nodoInstdAmt As XmlNode
            Dim nodoMandato, nodoMndtId, nodoRemesa, nodoUstrd, nodoDeudor, nodoNombre As XmlNode
            ' i is never changed, so every indexed lookup below takes the first matching element
            ' in the document.
            i = 0
            recibo = 0
            ' Grids and labels are cleared before the dialog opens, so cancelling it still leaves
            ' the form empty.
            DataGridView1.Rows.Clear()
            DataGridView2.Rows.Clear()
            DataGridView3.Rows.Clear()
            Label2.Text = ""
            Label3.Text = ""
            Label4.Text = ""
            Label5.Text = ""

            r.Filter = "Archivos xml|*.xml|Archivos X9D|*.x9d|Archivos txt|*.txt"
            r.Title = "Importar XML"
            ' The text box normally holds the last chosen file path (set below), so the dialog
            ' reopens in that file's folder; a text box naming a folder is used as is, and an
            ' empty one falls back to G_HistoricosDiscos.
            If Trim(txt_busqueda0.Text) <> "" Then
                r.InitialDirectory = If(System.IO.Directory.Exists(txt_busqueda0.Text), txt_busqueda0.Text, System.IO.Path.GetDirectoryName(txt_busqueda0.Text))
            Else
                r.InitialDirectory = G_HistoricosDiscos
            End If
            If r.ShowDialog = Windows.Forms.DialogResult.OK Then
                txt_busqueda0.Text = r.FileName
                ' With no resolver, DTDs and external entities referenced by the file are not
                ' fetched while loading.
                Xmldoc.XmlResolver = Nothing
                Xmldoc.Load(r.FileName)
                DataGridView1.Rows.Clear()
                ' Files without this root element load nothing and give no message.
                If Xmldoc.GetElementsByTagName("CstmrPmtStsRpt").Count > 0 Then
                    ' Cabecera - GrpHrd
                    Dim listaPrincipal As XmlNodeList
                    Dim nodoPrincipal1 As XmlNode
                    nodoLista2 = Xmldoc.GetElementsByTagName("CstmrPmtStsRpt")
                    nodoPrincipal1 = nodoLista2(0)
                    listaPrincipal = nodoPrincipal1.ChildNodes
                    ' Loops once per child of the root, but because i is 0 each pass rereads the
                    ' same first GrpHdr and OrgnlGrpInfAndSts, so the values end as those of the
                    ' first ones.
                    For Each nodoPrincipal1 In listaPrincipal
                        nodoLista2 = Xmldoc.GetElementsByTagName("GrpHdr")
                        nodo = nodoLista2(i)
                        nodoLista1 = nodo.ChildNodes
                        For Each nodo In nodoLista1
                            If nodo.Name = "InitgPty" Then
                                ' Nm is searched in the whole document, so this takes the first Nm
                                ' in document order, not necessarily the one under InitgPty;
                                ' Label3 shows it.
                                nodoLista2 = Xmldoc.GetElementsByTagName("Nm")
                                subNodo = nodoLista2(0)
                                numCuenta = Trim(subNodo.InnerText)
                            End If
                            If nodo.Name = "CreDtTm" Then
                                ' Kept for guardar, which takes its first 10 characters as the
                                ' return date when no date is typed.
                                fecha_devolucion_sepa = Trim(nodo.InnerText)
                            End If
                        Next
                        ' Obtenemos el idCedente
                        nodoLista2 = Xmldoc.GetElementsByTagName("GrpHdr")
                        nodo = nodoLista2(i)
                        nodoLista1 = nodo.ChildNodes
                        For Each nodo In nodoLista1
                            If nodo.Name = "InitgPty" Then
                                ' Walks InitgPty/Id/OrgId/Othr/Id; the innermost loop visits the
                                ' child nodes of that last Id (its text), so numRemesa ends as the
                                ' trimmed text of the last one, and stays Nothing, leaving Label2
                                ' empty, when the path is absent.
                                nodoIniciador = nodo
                                listaIniciador = nodoIniciador.ChildNodes
                                For Each nodoIniciador In listaIniciador
                                    If nodoIniciador.Name = "Id" Then
                                        subNodo = nodoIniciador
                                        listaHijos = subNodo.ChildNodes
                                        For Each subNodo In listaHijos
                                            If subNodo.Name = "OrgId" Then
                                                mival = subNodo
                                                listaOrgId = mival.ChildNodes
                                                For Each mival In listaOrgId
                                                    If mival.Name = "Othr" Then
                                                        nodoOthr = mival
                                                        listaOthr = nodoOthr.ChildNodes
                                                        For Each nodoOthr In listaOthr
                                                            If nodoOthr.Name = "Id" Then
                                                                nodoId = nodoOthr
                                                                listaId = nodoId.ChildNodes
                                                                For Each nodoId In listaId
                                                                    numRemesa = Trim(nodoId.InnerText)
                                                                Next
                                                            End If
                                                        Next
                                                    End If
                                                Next
                                            End If
                                        Next
                                    End If
                                Next
                            End If
                        Next
                        'Cabecera- GrpHdr/OriginalGroupInformationAndStatus
                        nodoLista2 = Xmldoc.GetElementsByTagName("OrgnlGrpInfAndSts")
                        nodo = nodoLista2(i)
                        nodoLista1 = nodo.ChildNodes
                        For Each nodo In nodoLista1
                            If nodo.Name = "OrgnlNbOfTxs" Then
                                ' Implicit String to Integer conversion; a non-numeric count
                                ' throws and ends the load through the Catch.
                                numRegistros = Trim(nodo.InnerText)
                            End If
                            If nodo.Name = "OrgnlCtrlSum" Then
                                ' The point is swapped for a comma before parsing with the current
                                ' culture, so "150.75" becomes "150,75", which reads as 150.75
                                ' where the comma is the decimal separator.
                                sumaTotal = Double.Parse(Replace(Trim(nodo.InnerText), ".", ","))
                            End If
                        Next
                    Next

                    'detalle de recibos
                    Label2.Text = numRemesa
                    Label3.Text = numCuenta
                    Label5.Text = "Registros encontrados: " & numRegistros
                    Label4.Text = "Total: " & sumaTotal & " "

                    ' Seeds the running totals that actuImporte later adds to.
                    importeTotal = sumaTotal
                    nRegistros = numRegistros
                    rechazo = ""
                    concepto = ""
                    nombre = ""
                    importe = 0
                    recibo = 0
                    nodoLista2 = Xmldoc.GetElementsByTagName("CstmrPmtStsRpt")
                    ' Walks CstmrPmtStsRpt/OrgnlPmtInfAndSts/TxInfAndSts; each child of a
                    ' TxInfAndSts fills one of rechazo, importe, recibo, concepto or nombre, and a
                    ' later value overwrites an earlier one.
                    nodo = nodoLista2(i)
                    nodoLista1 = nodo.ChildNodes
                    For Each nodo In nodoLista1
                        If nodo.Name = "OrgnlPmtInfAndSts" Then
                            nodoPago = nodo
                            listaPago = nodoPago.ChildNodes
                            For Each nodoPago In listaPago
                                If nodoPago.Name = "TxInfAndSts" Then
                                    subNodo = nodoPago
                                    listaHijos = subNodo.ChildNodes
                                    For Each subNodo In listaHijos
                                        ' Código del rechazo
                                        If subNodo.Name = "StsRsnInf" Then
                                            mival = subNodo
                                            listaEstado = mival.ChildNodes
                                            For Each mival In listaEstado
                                                If mival.Name = "Rsn" Then
                                                    nodoMotivo = mival
                                                    listaMotivo = nodoMotivo.ChildNodes
                                                    For Each nodoMotivo In listaMotivo
                                                        If nodoMotivo.Name = "Cd" Then
                                                            nodoCodigo = nodoMotivo
                                                            listaCodigo = nodoCodigo.ChildNodes
                                                            For Each nodoCodigo In listaCodigo
                                                                ' The reason code from StsRsnInf/Rsn/Cd; it is also
                                                                ' the key looked up in CODIGOSRECHAZO when the row
                                                                ' is added.
                                                                rechazo = Trim(nodoCodigo.InnerText)
                                                            Next
                                                        End If
                                                    Next
                                                End If
                                            Next
                                        End If

                                        ' Recibo y Colegiado
                                        If subNodo.Name = "OrgnlTxRef" Then
                                            mival = subNodo
                                            listaReferencia = mival.ChildNodes
                                            For Each mival In listaReferencia
                                                ' Total del rechazo
                                                If mival.Name = "Amt" Then
                                                    nodoImporte = mival
                                                    listaImporte = nodoImporte.ChildNodes
                                                    For Each nodoImporte In listaImporte
                                                        If nodoImporte.Name = "InstdAmt" Then
                                                            nodoInstdAmt = nodoImporte
                                                            listaInstdAmt = nodoInstdAmt.ChildNodes
                                                            For Each nodoInstdAmt In listaInstdAmt
                                                                valor = Trim(nodoInstdAmt.InnerText)
                                                                ' The string is converted to Double with the current
                                                                ' culture after the point becomes a comma, so
                                                                ' "35.20" becomes 35.2.
                                                                importe = Replace(valor, ".", ",")
                                                            Next
                                                        End If
                                                    Next
                                                End If

                                                ' Numero de recibo
                                                If mival.Name = "MndtRltdInf" Then
                                                    nodoMandato = mival
                                                    listaMandato = nodoMandato.ChildNodes
                                                    For Each nodoMandato In listaMandato
                                                        If nodoMandato.Name = "MndtId" Then
                                                            nodoMndtId = nodoMandato
                                                            listaMndtId = nodoMndtId.ChildNodes
                                                            For Each nodoMndtId In listaMndtId
                                                                ' MndtId is converted to Integer here; a non-numeric
                                                                ' mandate id throws and ends the load, keeping the
                                                                ' rows already added.
                                                                recibo = Trim(nodoMndtId.InnerText)
                                                            Next
                                                        End If
                                                    Next
                                                End If

                                                ' Concepto
                                                If mival.Name = "RmtInf" Then
                                                    nodoRemesa = mival
                                                    listaRemesa = nodoRemesa.ChildNodes
                                                    For Each nodoRemesa In listaRemesa
                                                        If nodoRemesa.Name = "Ustrd" Then
                                                            nodoUstrd = nodoRemesa
                                                            listaUstrd = nodoUstrd.ChildNodes
                                                            For Each nodoUstrd In listaUstrd
                                                                concepto = Trim(nodoUstrd.InnerText)
                                                            Next
                                                        End If
                                                    Next
                                                End If

                                                ' Colegiado
                                                If mival.Name = "Dbtr" Then
                                                    nodoDeudor = mival
                                                    listaDeudor = nodoDeudor.ChildNodes
                                                    For Each nodoDeudor In listaDeudor
                                                        If nodoDeudor.Name = "Nm" Then
                                                            nodoNombre = nodoDeudor
                                                            listaNombre = nodoNombre.ChildNodes
                                                            For Each nodoNombre In listaNombre
                                                                ' The debtor name from Dbtr/Nm fills the Colegiado
                                                                ' column.
                                                                nombre = Trim(nodoNombre.InnerText)
                                                            Next
                                                        End If
                                                    Next
                                                End If

                                            Next
                                        End If
                                    Next
                                End If
                                ' Runs after every child of OrgnlPmtInfAndSts, but only adds a row
                                ' once a positive amount has been read; a transaction with a zero
                                ' or missing InstdAmt adds nothing, and its values are not reset,
                                ' so they carry into the next transaction unless that one supplies
                                ' its own.
                                If importe > 0 Then
                                    Dim generica As Boolean = True
                                    Dim descripcion As String
                                    ' Single quotes in the code are doubled so the value stays
                                    ' inside the SQL literal; the returned definition is appended
                                    ' to the code in the Rechazo column.
                                    descripcion = LanzarSQL_String("Select Definicion FROM CODIGOSRECHAZO where Codigo ='" & Replace(rechazo, "'", "''") & "'", "cn")
                                    ' Importe is stored as text formatted with the current
                                    ' culture, so 1234.5 shows as 1234.50 with that culture's
                                    ' decimal separator; later readers parse it back with
                                    ' Double.Parse.
                                    DataGridView1.Rows.Add(recibo, nombre, concepto, rechazo & " " & descripcion, Format(importe, "####0.00"))
                                    ' Resets the values so the next transaction starts empty.
                                    rechazo = ""
                                    concepto = ""
                                    nombre = ""
                                    importe = 0
                                    recibo = 0
                                End If
                            Next
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            ' The message goes both to the form and to the log.
            label.Visible = True
            label.Text = ex.Message
            AlmacenarERROR("Incidencia-lucas", ex.Message, "fDevoluciones - BuscaCarga", False)
        End Try
    End Sub

    Private Sub cmd_buscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_buscar.Click
        BuscaCarga()
    End Sub
    ''' <summary>
    ''' 0&gt;1 is never true, so Fill loads no rows but creates the Generica table with its columns
    ''' in DS_Generica; the command builder derives the INSERT from that SELECT. guardar calls this
    ''' first, which discards rows added by an earlier run.
    ''' </summary>
    Private Sub CargarEstructura()
        Try
            ' DataSet para los datos de la factura
            DS_Generica = New DataSet
            DA_Generica = New SqlDataAdapter("Select * from Generica WHERE 0>1", cn)
            DA_Generica.Fill(DS_Generica, "Generica")
            Dim cb As New SqlCommandBuilder(DA_Generica)
            DA_Generica.InsertCommand = cb.GetInsertCommand

        Catch ex As Exception
            AlmacenarERROR("Incidencia-lucas", ex.Message, "fDevoluciones - CargarEstructura", False)
        End Try

    End Sub

    ''' <summary>
    ''' Marks each receipt in DataGridView1 as returned in Remesas under one new return batch
    ''' number, sorting receipts into DataGridView3 when found and DataGridView2 when not, then
    ''' switches to the result panel.
    ''' </summary>
    Private Sub guardar()
        Try
            Dim encontrado As Boolean = False
            Dim anadido As Boolean = False
            Dim salida As Boolean = False
            Dim da As SqlDataAdapter
            Dim ds As DataSet
            Dim cb As SqlCommandBuilder
            Dim ultimoDocumento As String
            ' This local hides the field of the same name, so it counts only receipts found in
            ' this run and leaves the field untouched.
            Dim nRegistros As Long = 0
            ds = New DataSet
            Dim primera As Boolean = True
            Dim importeBases As Double = 0
            Dim remesaDevol As Integer
            Dim factura As Long


            DataGridView2.Rows.Clear()
            DataGridView3.Rows.Clear()

            CargarEstructura()
            ' The batch number is one above the highest stored: a maximum of 41 gives 42, and an
            ' empty table, which returns a non-numeric value, gives 1.
            ultimoDocumento = LanzarSQL_String("Select max(RnumRemesaDevolucion) from remesas", "cn")
            If IsNumeric(ultimoDocumento) Then
                remesaDevol = ultimoDocumento + 1
            Else
                remesaDevol = 1
            End If


            ' With an empty grid the loop is skipped, and the result panel still opens showing a
            ' count of 0.
            If DataGridView1.Rows.Count > 0 Then
                For Each row As DataGridViewRow In DataGridView1.Rows

                    ' The Recibo cell holds the Integer BuscaCarga parsed, and it is concatenated
                    ' into the SELECT as a bare number.
                    factura = row.Cells("Recibo").Value
                    da = New SqlDataAdapter
                    ds = New DataSet
                    da = New SqlDataAdapter("Select * from Remesas WHERE Rclave = " & factura, cn)
                    da.Fill(ds, "Remesas")
                    ' GetUpdateCommand needs the Remesas select to return a primary key or unique
                    ' column; otherwise it throws and the Catch ends the run with the earlier
                    ' receipts already saved.
                    cb = New SqlCommandBuilder(da)
                    da.UpdateCommand = cb.GetUpdateCommand
                    ' Every Remesas row with this Rclave is updated, each with its own Update
                    ' call.
                    For Each dr As DataRow In ds.Tables("Remesas").Rows
                        encontrado = True
                        dr.Item("RDevolucionPendiente") = 1
                        dr.Item("RDevolucion") = row.Cells("Rechazo").Value
                        ' A valid date typed in the text box wins and is kept in the field;
                        ' otherwise the field is cut down and, if still empty, asked for again on
                        ' each row until an answer is given.
                        If IsDate(txtFechaDevolucion.Text) Then
                            fecha_devolucion_sepa = txtFechaDevolucion.Text
                        Else
                            ' Keeps the date part of an ISO date-time such as yyyy-mm-ddThh:mm:ss;
                            ' a value already 10 characters long stays unchanged.
                            fecha_devolucion_sepa = Mid(fecha_devolucion_sepa, 1, 10)
                            If fecha_devolucion_sepa = "" Then fecha_devolucion_sepa = InputBox("Fecha devolución (dd/mm/aaaa)", "Agregar nueva devolución")
                        End If
                        dr.Item("RFechaDevolucion") = fecha_devolucion_sepa
                        dr.Item("RNumRemesaDevolucion") = remesaDevol
                        dr.Item("RContabilizarDevolucion") = 1
                        ' Saved immediately, so receipts processed before a failure stay updated.
                        da.Update(ds, "Remesas")
                        ' The stored amount is shown in DataGridView3 next to the amount from the
                        ' file; with several matches the last one is kept.
                        importeBases = dr.Item("RImporte")
                    Next
                    da = Nothing
                    ds = Nothing
                    If Not encontrado Then
                        ' primera starts True on every call, so the ERROR column is added on the
                        ' first missing receipt of each run.
                        If primera Then
                            DataGridView2.Columns.Add("ERROR", "ERROR")
                            DataGridView2.Columns("ERROR").Width = 360
                            primera = False
                        End If
                        DataGridView2.Rows.Add("EL RECIBO " & factura & "-" & row.Cells("Concepto").Value & "-" & row.Cells("Importe").Value & " NO SE ENCUENTRA EN LA BDD")
                    Else
                        DataGridView3.Rows.Add(row.Cells("Recibo").Value, row.Cells("Concepto").Value, row.Cells("Importe").Value, importeBases)

                        ' Adds one in-memory Generica row per found receipt, holding the receipt
                        ' number in Numerico1.
                        Dim rw As DataRow = DS_Generica.Tables("Generica").Rows.Add
                        rw.Item("Numerico1") = factura
                        anadido = True
                        nRegistros += 1
                    End If

                    ' Reset so the next receipt's lookup starts as not found.
                    encontrado = False
                Next
            End If

            ' Shows the batch number and found count, then switches to the smaller result view.
            Label10.Text = "Nº Remesa Devol: " & remesaDevol & " - Total de devoluciones procesadas correctamente: " & nRegistros
            Panel1.Visible = False
            Panel5.Visible = True
            Me.Height = 345
            Me.Width = 333
        Catch ex As Exception
            AlmacenarERROR("Incidencia-lucas", ex.Message, "fDevoluciones - guardar", False)
        End Try

    End Sub

    ''' <summary>
    ''' Returns to the loading view with the size set in Load.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Panel1.Visible = True
        Panel5.Visible = False
        Me.Height = 375
        Me.Width = 813
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Opens fNuevaDevolucion without blocking, handing it this form through its fDevoluciones
        ' property.
        Dim FormLlamada = New fNuevaDevolucion
        FormLlamada.fDevoluciones = Me
        FormLlamada.Show()
    End Sub

    Private Sub CmdExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExcel.Click
        DevolucionesExcel()
    End Sub

    Private Sub btn_guardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_guardar.Click
        guardar()
    End Sub

    Private Sub ImprimirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripMenuItem.Click
        ComprobanteExcel()
    End Sub

    ''' <summary>
    ''' Public so code holding a reference to this form can add one record and its amount: a total
    ''' of 100.5 over 3 records with suma 20 becomes 120.5 over 4 records.
    ''' </summary>
    Public Sub actuImporte(ByVal suma As Double)
        Try
            nRegistros += 1
            importeTotal += suma
            Label4.Text = "Total: " & importeTotal & " "
            Label5.Text = "Registros encontrados: " & nRegistros
        Catch ex As Exception
            AlmacenarERROR("Incidencia-lucas", ex.Message, "fDevoluciones - actuImporte", False)
        End Try

    End Sub

    ''' <summary>
    ''' Builds an Excel sheet through late-bound automation from the guardar result: each found
    ''' receipt takes two rows from row 3, the first with receipt, file amount and stored amount,
    ''' the second with the shaded concept, followed by totals and then the not-found list.
    ''' </summary>
    Public Sub ComprobanteExcel()
        Dim nombrequery As String = ""
        Dim cmd As New SqlCommand
        Dim cmd1 As New SqlCommand
        Dim dt As New DataTable
        Dim dt1 As New DataTable
        Dim valor As String = ""
        Try
            ' Runs when either grid has rows; with only errors, the record section is empty and
            ' both totals sum cells holding only text, giving 0.
            If DataGridView3.Rows.Count > 0 Or DataGridView2.Rows.Count > 0 Then
                Dim objApp_N3
                Dim objLibro_N3
                ' CreateObject fails when Excel is not registered on the machine, and the Catch
                ' only logs it.
                objApp_N3 = CreateObject("Excel.Application")
                objLibro_N3 = objApp_N3.Workbooks.Add
                With objLibro_N3.ActiveSheet
                    objApp_N3.Cells(1, 1).Font.Bold = True
                    objApp_N3.Cells(1, 1) = "DISCO DE DEVOLUCIONES COMPROBANTE"
                    Dim n As Integer
                    n = 3
                    For Each row As DataGridViewRow In DataGridView3.Rows

                        objApp_N3.Cells(n, 1) = row.Cells("Recibo").Value
                        ' Parsed with the current culture, formatted to text with two decimals and
                        ' converted back, so 12.345 becomes 12.35.
                        Dim importeDevolucion As Double = Format(Double.Parse(row.Cells("Importe").Value), "##00.00")
                        objApp_N3.Cells(n, 2) = importeDevolucion
                        objApp_N3.Cells(n, 2).NumberFormat = "#,##0.00"
                        Dim importeDevolucionBDD As Double = Format(Double.Parse(row.Cells("ImporteBDD").Value), "##00.00")
                        objApp_N3.Cells(n, 3) = importeDevolucionBDD
                        objApp_N3.Cells(n, 3).NumberFormat = "#,##0.00"
                        objApp_N3.Cells(n + 1, 1) = row.Cells("Concepto").Value

                        objApp_N3.Range("A" & CStr(n) & ":C" & CStr(n)).Font.Size = 9
                        objApp_N3.Range("A" & CStr(n) & ":C" & CStr(n)).Font.Name = "Arial"
                        objApp_N3.Range("A" & CStr(n + 1) & ":B" & CStr(n + 1)).HorizontalAlignment = 2
                        objApp_N3.Range("A" & CStr(n + 1) & ":C" & CStr(n + 1)).Interior.ColorIndex = 34
                        objApp_N3.Range("A" & CStr(n + 1) & ":C" & CStr(n + 1)).Font.Size = 8

                        ' Concepts longer than 97 characters get a 25.5-point row so the longer
                        ' text has room.
                        If Len(row.Cells("Concepto").Value) > 97 Then
                            objApp_N3.Range("A" & CStr(n + 1) & ":C" & CStr(n + 1)).RowHeight = 25.5
                        End If
                        ' Each record uses two rows, so after the loop n is the first free row.
                        n += 2

                    Next

                    objApp_N3.Range("C:C").HorizontalAlignment = 4
                    objApp_N3.Range("C:C").ColumnWidth = 12
                    objApp_N3.Range("B:B").HorizontalAlignment = 4
                    objApp_N3.Range("B:B").ColumnWidth = 12
                    objApp_N3.Cells(n + 1, 1).Font.Bold = True
                    objApp_N3.Cells(n + 1, 1).HorizontalAlignment = 4
                    objApp_N3.Cells(n + 1, 3).Font.Bold = True
                    objApp_N3.Cells(n + 1, 3).HorizontalAlignment = 4
                    objApp_N3.Cells(n, 3) = "Total BDD"
                    ' With two records, rows 3 to 6 are used and n is 7, giving SUM(C1:C5); text
                    ' cells in that range, such as the title and concept rows, add nothing.
                    objApp_N3.Cells(n + 1, 3).Formula = "=SUM(C1:C" & n - 2 & ")"
                    objApp_N3.Cells(n + 1, 3).NumberFormat = "#,##0.00"
                    objApp_N3.Cells(n + 1, 2).Font.Bold = True
                    objApp_N3.Cells(n + 1, 2).HorizontalAlignment = 4

                    objApp_N3.Cells(n, 2) = "Total"
                    objApp_N3.Cells(n + 1, 2).Formula = "=SUM(B1:B" & n - 2 & ")"
                    objApp_N3.Cells(n + 1, 2).NumberFormat = "#,##0.00"

                    ' Errors start after a shaded band at n+2 and an Errores heading at n+3, one
                    ' row each from n+4.
                    If DataGridView2.Rows.Count > 0 Then

                        objApp_N3.Range("A" & CStr(n + 2) & ":C" & CStr(n + 2)).Interior.ColorIndex = 34
                        objApp_N3.Cells(n + 3, 1) = "Errores"
                        n = n + 4
                        For Each row As DataGridViewRow In DataGridView2.Rows

                            objApp_N3.Cells(n, 1) = row.Cells("Error").Value

                            objApp_N3.Range("A" & CStr(n) & ":B" & CStr(n)).HorizontalAlignment = 2
                            objApp_N3.Range("A" & CStr(n) & ":C" & CStr(n)).Font.Size = 8

                            If Len(row.Cells("Error").Value) > 97 Then
                                objApp_N3.Range("A" & CStr(n) & ":C" & CStr(n)).RowHeight = 25.5
                            End If
                            n += 1
                        Next
                    End If

                    ' Excel is shown only once the sheet is built; the workbook is left open and
                    ' unsaved.
                    objApp_N3.Visible = True

                End With
            Else
                MsgBox("No existen Registros que imprimir", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-lucas", ex.Message, "fDevoluciones - ComprobanteExcel", False)
        End Try
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ComprobanteExcel()
    End Sub

    ''' <summary>
    ''' Reads a chosen file line by line, passes each line through GetFileEncoding's encoding and
    ''' UTF-8, and writes the lines into a copy with the _Arreglado suffix for loading again.
    ''' </summary>
    Private Sub Corregir()
        Try

            Dim r As OpenFileDialog = New OpenFileDialog
            Dim Xmldoc As New XmlDocument()
            Dim sumaFichero As Double = 0
            Dim nLin As Integer = 0

            r.Filter = "Archivos xml|*.xml|Archivos X9D|*.x9d"
            r.Title = "Cargar XML"
            Dim a(0) As String
            Dim nombreFichero As String
            r.InitialDirectory = G_HistoricosDiscos
            If r.ShowDialog = Windows.Forms.DialogResult.OK Then
                nombreFichero = r.FileName
                ' Up to 5 bytes are read into a 6-byte buffer; a shorter file leaves zeros, which
                ' GetFileEncoding treats as no byte order mark.
                Dim data() As Byte = New Byte(5) {}
                Dim fstream As System.IO.FileStream = New System.IO.FileStream(nombreFichero, System.IO.FileMode.Open)
                fstream.Read(data, 0, 5)
                fstream.Close()
                Dim encoding = GetFileEncoding(data)
                Dim linea As String
                Dim lineaByte() As Byte
                Dim sr As System.IO.StreamReader = New System.IO.StreamReader(nombreFichero)
                linea = sr.ReadLine()
                lineaByte = encoding.GetBytes(linea)
                ReDim a(0)
                ' Each line is turned into bytes with the detected encoding and read back as
                ' UTF-8. The reader takes a file with no byte order mark as UTF-8 as well, so
                ' accented characters survive either way.
                a(0) = System.Text.Encoding.UTF8.GetString(lineaByte)
                linea = sr.ReadLine()
                Do Until linea Is Nothing
                    lineaByte = encoding.GetBytes(linea)
                    ' The array grows by one per line with ReDim Preserve, so a(0) is the first
                    ' line and the order of lines is kept.
                    ReDim Preserve a(UBound(a) + 1)
                    a(UBound(a)) = System.Text.Encoding.UTF8.GetString(lineaByte)
                    linea = sr.ReadLine()
                Loop
                sr.Close()
                ' The last 4 characters, the extension, are dropped: "remesa.x9d" becomes
                ' "remesa_Arreglado.xml".
                Dim ficheroSalidaCorregido As String = Mid(nombreFichero, 1, nombreFichero.Count - 4) & "_Arreglado.xml"
                ' Output replaces the copy that an earlier correction of the same file left.
                F_VolcadoValores(ficheroSalidaCorregido, a, OpenMode.Output, 0)
                ' These run only after the copy has been written.
                txt_busqueda0.Text = ""
                MsgBox("Fichero modificado se creo una copia con el sufijo: _Arreglado, vuelva a seleccionar el fichero.")
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-lucas", ex.Message, "fDevoluciones - Corregir", False)
        End Try
    End Sub
    ''' <summary>
    ''' Reads buffer(0) to buffer(2), so the buffer must hold at least 3 bytes; Corregir passes 6.
    ''' </summary>
    Function GetFileEncoding(ByVal buffer As Byte()) As System.Text.Encoding
        Dim enc As System.Text.Encoding = System.Text.Encoding.[Default]

        ' EF BB BF is the UTF-8 byte order mark. Any other start is treated as UTF-8 without that
        ' mark, the way the StreamReader reads it, never as the default assigned above.
        If buffer(0) = &HEFS And buffer(1) = &HBBS And buffer(2) = &HBFS Then
            enc = System.Text.Encoding.UTF8
        Else
            enc = New System.Text.UTF8Encoding(False)
        End If

        Return enc
    End Function
    Private Sub CorregirFicheroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CorregirFicheroToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' Builds an Excel sheet from DataGridView1 with the same two-rows-per-record layout as
    ''' ComprobanteExcel, across four columns (receipt, name, reason, amount) with the concept
    ''' below, and a total of column D under the last record.
    ''' </summary>
    Sub DevolucionesExcel()

        Dim nombrequery As String = ""
        Dim cmd As New SqlCommand
        Dim cmd1 As New SqlCommand
        Dim dt As New DataTable
        Dim dt1 As New DataTable
        Dim valor As String = ""
        Try
            If DataGridView1.Rows.Count > 0 Then
                Dim objApp_N3
                Dim objLibro_N3
                objApp_N3 = CreateObject("Excel.Application")
                objLibro_N3 = objApp_N3.Workbooks.Add
                With objLibro_N3.ActiveSheet


                    objApp_N3.Cells(1, 1).Font.Bold = True
                    objApp_N3.Cells(1, 1) = "DISCO DE DEVOLUCIONES"
                    Dim n As Integer
                    n = 3
                    For Each row As DataGridViewRow In DataGridView1.Rows

                        objApp_N3.Cells(n, 1) = row.Cells("Recibo").Value
                        objApp_N3.Cells(n, 2) = row.Cells("Colegiado").Value
                        objApp_N3.Cells(n, 3) = row.Cells("Rechazo").Value


                        ' Parsed with the current culture and rounded to two decimals through the
                        ' formatted text.
                        Dim importeDevolucion As Double = Format(Double.Parse(row.Cells("Importe").Value), "##00.00")
                        objApp_N3.Cells(n, 4) = importeDevolucion
                        objApp_N3.Cells(n, 4).NumberFormat = "#,##0.00"

                        objApp_N3.Cells(n + 1, 1) = row.Cells("Concepto").Value

                        objApp_N3.Range("A" & CStr(n) & ":D" & CStr(n)).Font.Size = 9
                        objApp_N3.Range("A" & CStr(n) & ":D" & CStr(n)).Font.Name = "Arial"
                        objApp_N3.Range("A" & CStr(n + 1) & ":C" & CStr(n + 1)).HorizontalAlignment = 2
                        objApp_N3.Range("A" & CStr(n + 1) & ":D" & CStr(n + 1)).Interior.ColorIndex = 34
                        objApp_N3.Range("A" & CStr(n + 1) & ":D" & CStr(n + 1)).Font.Size = 8

                        If Len(row.Cells("Concepto").Value) > 97 Then
                            objApp_N3.Range("A" & CStr(n + 1) & ":D" & CStr(n + 1)).RowHeight = 25.5
                        End If
                        n += 2

                    Next

                    ' Column B is fitted to the names, while C and D get fixed widths.
                    objApp_N3.Range("B:B").entirecolumn.autofit
                    objApp_N3.Range("C:C").ColumnWidth = 28
                    objApp_N3.Range("D:D").HorizontalAlignment = 4
                    objApp_N3.Range("D:D").ColumnWidth = 12

                    objApp_N3.Range("B:B").HorizontalAlignment = 1
                    objApp_N3.Range("C:C").HorizontalAlignment = 3
                    objApp_N3.Cells(n + 1, 3).Font.Bold = True
                    objApp_N3.Cells(n + 1, 3).HorizontalAlignment = 4
                    objApp_N3.Cells(n + 1, 3) = "Total Remesado = "
                    objApp_N3.Cells(n + 1, 4).Font.Bold = True
                    objApp_N3.Cells(n + 1, 4).HorizontalAlignment = 4

                    ' With three records, rows 3 to 8 are used and n is 9, so the total is
                    ' SUM(D1:D7) in row 10; text cells in the range add nothing.
                    objApp_N3.Cells(n + 1, 4).Formula = "=SUM(D1:D" & n - 2 & ")"
                    objApp_N3.Cells(n + 1, 4).NumberFormat = "#,##0.00"
                    objApp_N3.Visible = True
                End With
            Else
                ' Shown when nothing has been loaded yet, so no Excel instance is started.
                MsgBox("Debe cargar previamente las devoluciones", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-lucas", ex.Message, "fDevoluciones - DevolucionesEscel", False)
        End Try
    End Sub

    Private Sub CorregirCodificaciónDeFicheroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CorregirCodificaciónDeFicheroToolStripMenuItem.Click
        Corregir()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Opens the help address with the system's default handler for web addresses.
        Process.Start("http://ayuda.example/devoluciones/")
    End Sub
End Class

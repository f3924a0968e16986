''' <summary>
''' Keeps a table of storage boxes (containers) and links contract files to them. Choosing or typing
''' a box number in CmbContenedor raises its TextChanged handler, which loads the box's location and
''' key into the text boxes and fills DGContenedor with the files linked to that box. The key left
''' in TxtClave is what the add and remove actions write against, so a box must be loaded before
''' files can be linked or unlinked. DGExpedientes lists contract files found by date range and an
''' optional contract or visado code, each with a checkbox; ticked rows are linked to the current
''' box and both grids are then reloaded. The working methods catch exceptions and pass
''' Err.Description to AlmacenarERROR instead of rethrowing.
''' </summary>
Public Class Almacen
    ''' <summary>
    ''' The form is disposed once it has closed; CmdSalir disposes it the same way.
    ''' </summary>
    Private Sub Almacen_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Dispose()
    End Sub

    Private Sub Almacen_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Lists box numbers newest first by clave; the same query refills the combo after a box is
        ' created or saved.
        Dim sql As String = "SELECT num_contenedor FROM Almacen ORDER BY clave desc"

        Try


            CmbFecha.SelectedIndex = 0
            ' The range starts on day 1 of the server month and ends on the server date. The start
            ' is built as the text "01/month/year" and read by CDate, so it relies on the current
            ' culture reading the day first.
            DTPdesde.Value = CDate("01/" & Month(G_FechaServidor_S) & "/" & Year(G_FechaServidor_S))
            DTPhasta.Value = G_FechaServidor_S
            ' Both year boxes hold the year part of the C- and V- codes built in
            ' CargarDGExpedientes; if left blank, the server year is used there.
            TxtNumContrato1.Text = Year(G_FechaServidor_S)
            TxtNumVisado1.Text = Year(G_FechaServidor_S)


            DGExpedientes.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

            RellenarCombo(sql, CmbContenedor, "cn")

            DGContenedor.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

        Catch ex As Exception
            AlmacenarERROR("Incidencia-XX", Err.Description, "Almacén - Almacen_Load", False)
        End Try

    End Sub
    Private Sub CmdNuevo_Click(sender As Object, e As EventArgs) Handles CmdNuevo.Click
        NuevoContenedor()
    End Sub
    ''' <summary>
    ''' Creates the next box number for the server year (the year followed by a four-character
    ''' sequence), inserts it and selects it in the combo.
    ''' </summary>
    Private Sub NuevoContenedor()
        Dim tabla As New DataTable
        Dim Cmd As SqlClient.SqlCommand
        Dim clave As Long = 0
        Dim num_contenedor As String = ""
        Dim numero As String
        Dim sqlultnume As String
        Dim numeroI As Integer
        Dim sql As String
        Dim Registro As DataRow

        Try
            LblResultado2.Visible = False
            ' Clearing the combo text raises TextChanged, which empties the location boxes,
            ' TxtClave and DGContenedor before the new box exists.
            CmbContenedor.Text = ""
            CmbContenedor.Focus()
            TxtPasillo.Clear()
            TxtCelda.Clear()
            TxtProfundidad.Clear()
            DGContenedor.Rows.Clear()
            'Recuperamos el último contenedor
            sqlultnume = "SELECT TOP(1)num_contenedor FROM almacen WHERE num_contenedor like '" & Year(G_FechaServidor_S) & "%' ORDER BY num_contenedor DESC"
            ' LIKE on the year prefix with TOP(1) and a descending order gives the highest number
            ' stored for this year; with fixed-length numbers, text order matches numeric order.
            Cmd = New SqlClient.SqlCommand(sqlultnume, cn)
            tabla = New DataTable
            tabla.Load(Cmd.ExecuteReader) ' execute the SELECT and load it into datatable
            tabla.TableName = "TABLALECTURA"
            ' At most one row comes back; with no box yet this year num_contenedor stays "".
            For Each Registro In tabla.Rows
                If Not (IsDBNull(Registro.Item("num_contenedor"))) Then
                    num_contenedor = Trim(Registro.Item("num_contenedor"))
                End If
            Next
            tabla = Nothing
            Cmd = Nothing

            ' "0001" covers the first box of the year and any last number that is not 8 characters
            ' long. Example: last number is the year then "0041"; Right gives "0041", 41 + 1 = 42,
            ' which goes to PonerrellenocadIzq with 4 and 0 before being appended to the year. If
            ' the last four characters are not numeric, "0001" is kept.
            numero = "0001"
            If Len(num_contenedor) = 8 Then
                numero = Microsoft.VisualBasic.Right(num_contenedor, 4)
                If IsNumeric(numero) = True Then
                    numeroI = CInt(numero)
                    numeroI = numeroI + 1
                    numero = PonerrellenocadIzq(numeroI, 4, 0)
                End If
            End If

            num_contenedor = Year(G_FechaServidor_S) & numero

            ' Only the number is inserted; pasillo, celda and profundidad are written later by
            ' GuardarContenedor.
            LanzarSQL_String("INSERT INTO almacen (num_contenedor) VALUES ('" & num_contenedor & "')", "cn")

            sql = "SELECT num_contenedor FROM Almacen ORDER BY clave desc"
            RellenarCombo(sql, CmbContenedor, "cn")
            ' Setting the text raises TextChanged, which loads the new row's clave into TxtClave,
            ' runs CargarDGContenedor and makes LblResultado2 visible again. The creation message
            ' is written after that, so it replaces the text CargarDGContenedor left in the label.
            CmbContenedor.Text = num_contenedor
            LblResultado2.Text = "Contenedor: " & num_contenedor & " creado correctamente"

        Catch ex As Exception
            AlmacenarERROR("Incidencia-XX", Err.Description, "NuevoContenedor()", False)
        End Try
    End Sub

    Private Sub cmdGuardar_Click(sender As Object, e As EventArgs) Handles CmdGuardar.Click
        GuardarContenedor()
    End Sub
    ''' <summary>
    ''' Writes the three location fields of the box named in the combo.
    ''' </summary>
    Private Sub GuardarContenedor()
        Dim sql As String
        Try

            ' Single quotes in every value are doubled before concatenation. num_contenedor is set
            ' to the same text the WHERE matches, so the box number itself is unchanged and only
            ' the location columns are written.
            sql = "UPDATE almacen SET num_contenedor='" & Replace(CmbContenedor.Text, "'", "''") & "', ub_pasillo='" & Replace(TxtPasillo.Text, "'", "''") & "', " _
        & "ub_celda='" & Replace(TxtCelda.Text, "'", "''") & "', ub_profundidad='" & Replace(TxtProfundidad.Text, "'", "''") & "' WHERE num_contenedor='" & Replace(CmbContenedor.Text, "'", "''") & "'"

            ' A result above zero is treated as a saved box. Zero means no box has that number;
            ' clearing the combo text then raises TextChanged, which empties the fields.
            If LanzarSQL(sql, "cn") > 0 Then
                sql = "SELECT num_contenedor FROM Almacen ORDER BY clave desc"
                ' After the combo is refilled, the file grid is reloaded for the box still named
                ' in the combo text.
                RellenarCombo(sql, CmbContenedor, "cn")
                CargarDGContenedor()
                LblResultado2.Text = "El contenedor: " & CmbContenedor.Text & " se ha guardado correctamente"
            Else
                CmbContenedor.Text = ""
                LblResultado2.Text = "NO se puede guardar el contenedor. NO EXISTE"
            End If

        Catch ex As Exception
            AlmacenarERROR("Incidencia-XX", Err.Description, "GuardarContenedor()", False)
        End Try
    End Sub
    Private Sub CmdSalir_Click(sender As Object, e As EventArgs) Handles CmdSalir.Click
        Dispose()
    End Sub
    Private Sub CmdBuscar_Click(sender As Object, e As EventArgs) Handles CmdBuscar.Click
        CargarDGExpedientes()
    End Sub
    ''' <summary>
    ''' Left joins keep every contract in the result even when it has no box link; clave and
    ''' contenedor then come back as DBNull and are shown empty.
    ''' </summary>
    Private Sub CargarDGExpedientes()
        Dim Where As String
        Dim Cmd As SqlClient.SqlCommand
        Dim tabla As New DataTable
        Dim Registro As DataRow
        Dim codigo, clave, codigoE, codigoV, femisionC, femisionV, contenedor As String
        Dim longitud, sumar As Integer
        Dim NumR As Integer = 0
        Dim sql As String = "SELECT ncontrato,almacen.clave as clave, CodExpediente, CodVisado, FechaContrato, fechavisado,almacen.num_contenedor as contenedor FROM contratos left join almacen_visados on contratos.ncontrato=almacen_visados.AVNContrato left join almacen on almacen_visados.AVClave=almacen.clave "

        Dim valor As Integer

        Try
            Me.Cursor = Cursors.WaitCursor

            DGExpedientes.Rows.Clear()


            ' Only these two texts add a WHERE; any other CmbFecha text leaves the date range
            ' unused. The picker values are inserted as quoted text formatted by the current
            ' culture.
            Select Case CmbFecha.Text 'Ponemos la fecha
                Case "Fecha Contrato"
                    sql = sql & "WHERE FechaContrato BETWEEN '" & DTPdesde.Value & "' AND '" & DTPhasta.Value & "' "

                Case "Fecha Visado"
                    sql = sql & "WHERE FechaVisado BETWEEN '" & DTPdesde.Value & "' AND '" & DTPhasta.Value & "' "

            End Select




            ' The contract number wins: the visado number is used only when the contract box is
            ' empty, and with both empty valor stays 0 and Case Else applies.
            If TxtNumContrato2.Text <> "" Then
                valor = 1
            ElseIf TxtNumVisado2.Text <> "" Then
                valor = 2
            End If

            Select Case valor
                Case 1
                    longitud = Len(TxtNumContrato2.Text)
                    codigo = TxtNumContrato2.Text
                    ' Left-pads with zeros to five characters. Example: "42" has length 2, sumar =
                    ' 3, three zeros give "00042". With five or more characters sumar is 0 or
                    ' less, the loop does not run and the text is kept.
                    sumar = 5 - longitud ' 5 es la cantidad de números que quermos x ejemplo 00001
                    For I = 1 To sumar
                        codigo = "0" & codigo
                    Next
                    If Trim(TxtNumContrato1.Text) <> "" Then
                        ' Matches the exact code "C-" + year box + "/" + padded number, for
                        ' example "C-" + year + "/00042"; a blank year box falls back to the
                        ' server year.
                        Where = "AND codexpediente='C-" & Replace(TxtNumContrato1.Text, "'", "''") & "/" & Replace(codigo, "'", "''") & "' ORDER BY codexpediente desc"
                    Else
                        Where = "AND codexpediente ='C-" & Year(G_FechaServidor_S) & "/" & Replace(codigo, "'", "''") & "' ORDER BY codexpediente desc"
                    End If
                Case 2
                    longitud = Len(TxtNumVisado2.Text)
                    codigo = TxtNumVisado2.Text
                    sumar = 5 - longitud ' 5 es la cantidad de números que quermos x ejemplo 00001
                    For I = 1 To sumar
                        codigo = "0" & codigo
                    Next
                    If Trim(TxtNumVisado1.Text) <> "" Then
                        ' Same rule for visado codes with the "V-" prefix; the result is still
                        ' ordered by codexpediente.
                        Where = "AND codvisado='V-" & Replace(TxtNumVisado1.Text, "'", "''") & "/" & Replace(codigo, "'", "''") & "' ORDER BY codexpediente desc"
                    Else
                        Where = "AND codvisado ='V-" & Year(G_FechaServidor_S) & "/" & Replace(codigo, "'", "''") & "' ORDER BY codexpediente desc"
                    End If
                Case Else
                    ' Without a number only the ordering is appended.
                    Where = "ORDER BY codexpediente desc"
            End Select


            sql = sql & Where
            Cmd = New SqlClient.SqlCommand(sql, cn)
            tabla = New DataTable

            tabla.Load(Cmd.ExecuteReader) ' execute the SELECT and load it into datatable
            tabla.TableName = "TABLALECTURA"

            LblResultado1.Visible = True
            ' Each DBNull column becomes "", so contracts without a box show a blank clave and
            ' contenedor.
            If tabla.Rows.Count > 0 Then 'si hay datos
                NumR = tabla.Rows.Count

                For Each Registro In tabla.Rows
                    codigo = ""
                    clave = ""
                    codigoE = ""
                    codigoV = ""
                    femisionC = ""
                    femisionV = ""
                    contenedor = ""
                    'Comprobamos que contenga datos la fila (si no inventa)

                    If Not (IsDBNull(Registro.Item("ncontrato"))) Then
                        codigo = Registro.Item("ncontrato")
                    End If
                    If Not (IsDBNull(Registro.Item("clave"))) Then
                        clave = Registro.Item("clave")
                    End If
                    If Not (IsDBNull(Registro.Item("codexpediente"))) Then
                        codigoE = Registro.Item("codexpediente")
                    End If
                    If Not (IsDBNull(Registro.Item("codvisado"))) Then
                        codigoV = Registro.Item("codvisado")
                    End If
                    If Not (IsDBNull(Registro.Item("fechacontrato"))) Then
                        femisionC = Registro.Item("fechacontrato")
                    End If
                    If Not (IsDBNull(Registro.Item("fechavisado"))) Then
                        femisionV = Registro.Item("fechavisado")
                    End If
                    If Not (IsDBNull(Registro.Item("contenedor"))) Then
                        contenedor = Registro.Item("contenedor")
                    End If

                    ' Values follow the DGExpedientes column order; Cells(0) gets ncontrato, which
                    ' LblAgregar_Click reads, and the trailing 0 fills the Almacenar checkbox
                    ' unticked, so every reload clears the ticks.
                    DGExpedientes.Rows.Add(codigo, clave, codigoE, codigoV, femisionC, femisionV, contenedor, 0)
                Next
                tabla = Nothing
                Cmd = Nothing
                LblResultado1.Text = "Expediente(s): " & NumR
            Else
                LblResultado1.Text = "No se han encontrado expedientes"
            End If


            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' The cursor is restored on the failure path as well.
            Me.Cursor = Cursors.Default
            AlmacenarERROR("Incidencia-XX", Err.Description, "Almacén - CargarDGExpedientes", False)
        End Try
    End Sub


    Private Sub TxtNumContrato2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtNumContrato2.KeyPress

        ' Enter in the contract number box runs the search; Handled keeps the key from reaching
        ' the TextBox. The visado box has no such handler.
        If e.KeyChar = ChrW(13) Then 'Es el intro
            CargarDGExpedientes()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs on every text change, whether typed, picked from the list or set by code.
    ''' </summary>
    Private Sub CmbContenedor_TextChanged(sender As Object, e As EventArgs) Handles CmbContenedor.TextChanged
        Dim Cmd As SqlClient.SqlCommand
        Dim tabla As New DataTable
        Dim Registro As DataRow
        Dim sql As String

        Try

            ' Clearing first means a text that matches no box leaves all four boxes empty,
            ' including TxtClave, which the add and remove actions read as the box key.
            TxtPasillo.Clear()
            TxtCelda.Clear()
            TxtProfundidad.Clear()
            TxtClave.Clear()

            ' The number is passed as a parameter rather than concatenated.
            sql = "SELECT * FROM Almacen WHERE num_contenedor=@num_contenedor"
            Cmd = New SqlClient.SqlCommand(sql, cn)
            Cmd.Parameters.AddWithValue("@num_contenedor", CmbContenedor.Text)
            tabla = New DataTable
            tabla.Load(Cmd.ExecuteReader) ' execute the SELECT and load it into datatable
            tabla.TableName = "TABLALECTURA"
            ' If several rows share the number, the values of the last row read remain.
            For Each Registro In tabla.Rows
                'Comprobamos que contenga datos la fila (si no inventa)
                If Not (IsDBNull(Registro.Item("clave"))) Then
                    TxtClave.Text = Registro.Item("clave")
                End If
                If Not (IsDBNull(Registro.Item("ub_pasillo"))) Then
                    TxtPasillo.Text = Registro.Item("ub_pasillo")
                End If
                If Not (IsDBNull(Registro.Item("ub_celda"))) Then
                    TxtCelda.Text = Registro.Item("ub_celda")
                End If
                If Not (IsDBNull(Registro.Item("ub_profundidad"))) Then
                    TxtProfundidad.Text = Registro.Item("ub_profundidad")
                End If
            Next
            DGContenedor.Rows.Clear()
            CargarDGContenedor()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-XX", Err.Description, "Almacén - CmbContenedor_TextChanged", False)
        End Try
    End Sub


    ''' <summary>
    ''' Lists the files linked to the box in the combo. The comma join with clave=AVClave and
    ''' AVNContrato=NContrato returns only contracts that have a link to this box, unlike the left
    ''' joins in CargarDGExpedientes.
    ''' </summary>
    Private Sub CargarDGContenedor()
        Dim Cmd As SqlClient.SqlCommand
        Dim tabla As New DataTable
        Dim Registro As DataRow
        Dim codigo, codigoE, femisionC, femisionV As String
        Dim NumR As Integer = 0
        Dim sql As String

        Try
            Me.Cursor = Cursors.WaitCursor
            DGContenedor.Rows.Clear()
            ' Location columns and clave are selected, but only four values reach the grid.
            sql = "SELECT ncontrato,CodExpediente,FechaContrato, FechaVisado, ub_pasillo,ub_celda,ub_profundidad,clave FROM Almacen, almacen_visados, contratos " _
                   & "WHERE num_contenedor=@num_contenedor and clave=AVClave and AVNContrato=NContrato ORDER BY codexpediente desc"
            Cmd = New SqlClient.SqlCommand(sql, cn)
            Cmd.Parameters.AddWithValue("@num_contenedor", CmbContenedor.Text)
            tabla = New DataTable
            tabla.Load(Cmd.ExecuteReader) ' execute the SELECT and load it into datatable
            tabla.TableName = "TABLALECTURA"
            LblResultado2.Visible = True
            If tabla.Rows.Count > 0 Then 'si hay datos
                NumR = tabla.Rows.Count


                For Each Registro In tabla.Rows
                    codigo = ""
                    codigoE = ""
                    femisionC = ""
                    femisionV = ""
                    'Comprobamos que contenga datos la fila (si no inventa)
                    If Not (IsDBNull(Registro.Item("ncontrato"))) Then
                        codigo = Registro.Item("ncontrato")
                    End If

                    If Not (IsDBNull(Registro.Item("codexpediente"))) Then
                        codigoE = Registro.Item("codexpediente")
                    End If

                    If Not (IsDBNull(Registro.Item("fechacontrato"))) Then
                        femisionC = Registro.Item("fechacontrato")
                    End If
                    If Not (IsDBNull(Registro.Item("fechavisado"))) Then
                        femisionV = Registro.Item("fechavisado")
                    End If

                    ' Column order matters: CmdEliminar_Click reads ncontrato from Cells(0) and
                    ' codexpediente from Cells(1).
                    DGContenedor.Rows.Add(codigo, codigoE, femisionC, femisionV)
                Next
                tabla = Nothing
                Cmd = Nothing
                LblResultado2.Text = "Expediente(s): " & NumR
                ' The remove button is enabled only while the box has linked files.
                CmdEliminar.Enabled = True
            Else
                LblResultado2.Text = "No se han encontrado expedientes"
                CmdEliminar.Enabled = False
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            AlmacenarERROR("Incidencia-XX", Err.Description, "Almacén - CmbContenedor_TextChanged", False)
        End Try
    End Sub
    ''' <summary>
    ''' Links every ticked file in DGExpedientes to the box currently loaded.
    ''' </summary>
    Private Sub LblAgregar_Click(sender As Object, e As EventArgs) Handles LblAgregar.Click


        Dim almacenar As Boolean = False
        Dim fila As DataGridViewRow
        Dim clave As Integer = 0
        Dim sql As String = ""
        Dim sqlIns As SqlClient.SqlCommand
        LblAgregar.Focus()
        Try
            ' A box must be named; its key comes from TxtClave, filled by the TextChanged handler.
            If CmbContenedor.Text <> "" Then
                For Each fila In DGExpedientes.Rows

                    ' A tick sets both the overall flag almacenar and the per-row switch clave;
                    ' clave is reset to 0 after each row, so only ticked rows are written.
                    If fila.Cells("Almacenar").Value Then
                        almacenar = True
                        clave = 1
                    End If

                    Select Case clave
                        Case 1
                            ' Both statements run as one command and share the @avncontrato
                            ' parameter.
                            sql = "DELETE FROM almacen_visados WHERE avncontrato=@avncontrato; INSERT INTO almacen_visados (avncontrato, avclave) VALUES (@avncontrato, @avclave)"
                            sqlIns = New SqlClient.SqlCommand(sql, cn)
                            ' Cells(0) is the hidden ncontrato column. Any earlier link of the file
                            ' to a box is replaced by the link to this box.
                            sqlIns.Parameters.AddWithValue("@avncontrato", CLng(fila.Cells(0).Value))
                            ' An empty or non-numeric TxtClave makes CLng throw; the catch logs
                            ' it, rows after that one are skipped, and rows already written stay
                            ' linked.
                            sqlIns.Parameters.AddWithValue("@avclave", CLng(TxtClave.Text))
                            sqlIns.ExecuteNonQuery()
                            sqlIns = Nothing
                        Case Else 'Ninguno seleccionado
                    End Select
                    clave = 0
                Next
                ' Both grids are reloaded so ticks are cleared and the box list shows the new
                ' links; the "none selected" message comes after the reload.
                CargarDGExpedientes()
                CargarDGContenedor()

                If almacenar = False Then
                    MsgBox("No hay expedientes seleccionados")
                End If
            Else
                MsgBox("No hay ningun contenedor seleccionado. Debes seleccionar un contenedor para agregar expedientes", MsgBoxStyle.Exclamation, "Almacén")
                CmbContenedor.Focus()
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-XX", Err.Description, "Almacén - LblAgregar_Click", False)
        End Try

    End Sub

    ''' <summary>
    ''' After confirmation, removes the link between the file selected in DGContenedor and the
    ''' current box.
    ''' </summary>
    Private Sub CmdEliminar_Click(sender As Object, e As EventArgs) Handles CmdEliminar.Click
        ' Uses the row of the first selected cell: Cells(0) is ncontrato, Cells(1) the
        ' codexpediente shown in the prompt. The SQL text is built from these values before the
        ' prompt appears.
        Dim clave As Integer = DGContenedor.Rows(DGContenedor.SelectedCells(0).RowIndex).Cells(0).Value
        Dim nombre As String = DGContenedor.Rows(DGContenedor.SelectedCells(0).RowIndex).Cells(1).Value
        ' The delete matches AVNCONTRATO and the shown box's clave, so it removes only the link
        ' to the box shown.
        Dim sql As String = "Delete from almacen_visados WHERE AVNCONTRATO=" & clave & " AND AVCLAVE=" & Val(TxtClave.Text)
        Dim sqlDel As SqlClient.SqlCommand
        Dim respuesta As Integer = vbOK

        ' Only OK runs the delete; Cancel changes nothing.
        respuesta = MsgBox("¿Desea eliminar el expediente: " & nombre & " del contenedor: " & CmbContenedor.Text & "?", MsgBoxStyle.OkCancel)
        If respuesta = vbOK Then
            Try
                sqlDel = New SqlClient.SqlCommand
                sqlDel.Connection = cn
                sqlDel.CommandText = sql
                sqlDel.ExecuteNonQuery()
                ' Both grids are reloaded so the file disappears from the box list and its
                ' contenedor column clears in DGExpedientes.
                CargarDGContenedor()
                CargarDGExpedientes()
            Catch ex As Exception
                AlmacenarERROR("Incidencia-XX", Err.Description, "Almacén - CmdEliminar_Click", False)
            End Try
        End If

    End Sub

    Private Sub cmdImprimir_Click(sender As Object, e As EventArgs) Handles cmdImprimir.Click
        Me.Cursor = Cursors.WaitCursor
        Dim sql As String
        ' Exports the files linked to the current box with its location; the location columns are
        ' renamed Pasillo, Celda and Profundidad in the result.
        sql = "SELECT num_contenedor,CodExpediente,CodVisado,FechaContrato,FechaVisado,ub_pasillo as Pasillo,ub_celda as Celda,ub_profundidad as Profundidad FROM Almacen, almacen_visados, contratos " _
            & "WHERE num_contenedor='" & Replace(CmbContenedor.Text, "'", "''") & "' and clave=AVClave and AVNContrato=NContrato Order by codexpediente"
        Try
            LlenarExcel(sql, "syveZo")
        Catch ex As Exception
            AlmacenarERROR("Incidencia-XX", Err.Description, "Almacen - cmdImprimir_Click", False)
        End Try

        ' The cursor reset sits after the Try, so it runs whether the export succeeds or fails.
        Me.Cursor = Cursors.Default
    End Sub

End Class

' Shows a list of recipients in a grid, lets the user tick who gets a text message, and sends it
' to each ticked row through an HTTP provider, saving every send to a history table. Callers set
' up the form before it loads: NombreLista (plus HaySoloColegiados if needed) picks a saved list
' by name, or CargarDatos supplies a ready query and message text. On load, those fields pick one
' of three loaders that fill the grid, and two of them first build the final query from a stored
' query definition. The send button then walks the grid rows and makes one request per ticked row.
Imports System.Web
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO

Public Class ListaSMS

    ''' <summary>
    ''' Name of the saved list; it is used as the lookup key in the definition tables and is added
    ''' to Label1's caption.
    ''' </summary>
    Dim nomListas As String
    Dim SoloColegiados As Boolean = False
    ''' <summary>
    ''' Starts True, so a form that only gets NombreLista, or no setup call at all, loads from a
    ''' saved list. CargarDatos sets it to False.
    ''' </summary>
    Dim FromListas As Boolean = True
    Dim vSQLgrid As String

    ''' <summary>
    ''' The setup methods must run before this handler, because it reads nomListas, SoloColegiados,
    ''' FromListas and vSQLgrid only once. The columns are added here, before any loader runs,
    ''' because each loader adds rows with values in the order COD, Agente, Nombre, Movil.
    ''' </summary>
    Private Sub util_Listas_ColegiadoClientes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            ' With no provider set, the send button is disabled and the message box shows a notice
            ' instead of message text.
            If G_SMS_PROVEEDOR = "" Then
                cmdSMS.Enabled = False
                txtContenido.Text = "¡¡ NO TIENE UNA CUENTA DE CLIENTE PARA ENVÍO DE SMS !!" & vbCrLf & vbCrLf & "Consulte uno de estos proveedores para conseguir creditos: " & vbCrLf & vbCrLf & "https://www.descomsms.com/recargas/" & vbCrLf & "http://www.afilnet.com/prices/"

            End If

            Dim SMS As DataGridViewCheckBoxColumn
            gridlistas.Columns.Add("COD", "COD")
            gridlistas.Columns.Add("Agente", "Agente")
            gridlistas.Columns.Add("Nombre", "NOMBRE")
            gridlistas.Columns.Add("Movil", "Movil")
            SMS = New DataGridViewCheckBoxColumn()
            gridlistas.Columns.Add(SMS)
            SMS.HeaderText = "Enviar"
            SMS.Name = "Enviar"
            gridlistas.Columns("COD").ReadOnly = True
            gridlistas.Columns("Nombre").ReadOnly = True
            gridlistas.Columns("Enviar").ReadOnly = False
            gridlistas.Columns("Movil").ReadOnly = False

            Label1.Text = Label1.Text + nomListas
            ' Chooses the loader: a saved list with members only, a saved mixed list, or the
            ' caller's own query from CargarDatos.
            If FromListas = True Then
                If SoloColegiados = True Then
                    CargarGridListasSoloColegiados()
                Else
                    CargarGridListas()
                End If
            Else
                CargarGrid(vSQLgrid)

            End If

            gridlistas.Columns("Enviar").AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            gridlistas.Columns("Movil").AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            gridlistas.Columns("Nombre").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            gridlistas.AutoResizeColumns()

        Catch ex As Exception
            AlmacenarERROR("Incidencia-367", ex.Message, "LISTAS - CargarGridListas", False)
        End Try

    End Sub
    Private Sub CargarGridListas()

        Dim dt As New DataTable
        Dim Consulta As String
        Dim dr As DataRow
        Dim cmd As SqlCommand
        Dim i As Integer
        Dim contTodosColegiados As Integer = 0
        Dim contEnviadosColegiados As Integer = 0


        Try

            ' Single quotes in the list name are doubled so the name stays one SQL string literal.
            ' The result is a definition row, which ConsultaFinal turns into the query that is
            ' actually run.
            Consulta = "Select * from  aux_busqueda_ColegiadoCliente_sql where consulta_nombre='" + Replace(nomListas, "'", "''") + "'"
            Consulta = ConsultaFinal(Consulta)
            cmd = New SqlCommand(Consulta, cn)
            dt = New DataTable()
            dt.Load(cmd.ExecuteReader())
            dt.TableName = "TABLALECTURA"
            ' Every row needs the columns codigo, Agente, nombre and Movil in the final query, or
            ' the first missing one throws and ends up in the error log.
            For Each dr In dt.Rows
                Me.gridlistas.Rows.Add(dr("codigo"), dr("Agente"), dr("nombre"), dr("Movil"))
            Next

            ' A row is ticked only when it has a mobile number. A DBNull value converts to "", so
            ' rows without a number stay unticked.
            For i = 0 To gridlistas.RowCount - 1
                If gridlistas.Rows(i).Cells("Movil").Value.ToString <> "" Then
                    gridlistas.Rows(i).Cells("Enviar").Value = True
                Else
                    gridlistas.Rows(i).Cells("Enviar").Value = False
                End If

            Next

            dt = Nothing
            cmd = Nothing

        Catch ex As Exception
            AlmacenarERROR("Incidencia-58", ex.Message, "LISTAS - CargarGridListas", False)
        End Try
    End Sub
    ''' <summary>
    ''' Builds SQL text from the pieces stored in the definition row. If several rows match, only
    ''' the last one counts, and if none match it returns "".
    ''' </summary>
    Private Function ConsultaFinal(ByVal sql As String)
        Dim aux As String = ""
        Dim cmd1 As New SqlCommand
        Dim dt As New DataTable
        dt = Nothing
        dt = New DataTable
        dt.TableName = "Tablalectura"
        cmd1 = New SqlCommand(sql, cn)
        dt.Load(cmd1.ExecuteReader())
        For Each dr As DataRow In dt.Rows
            ' By default it joins the members query and the clients query with UNION, adding Movil
            ' to each select list, and puts the shared order by at the end.
            aux = "Select " & dr("colegiado_select") & " ,Movil from " & dr("colegiado_from") & " where " & dr("colegiado_where") & " UNION " & "Select " & dr("cliente_select") & " ,Movil from " & dr("cliente_from") & " where " & dr("cliente_where") & " order by " & dr("consulta_orderby")
            ' An exactly empty member filter "ccolegiadooficial in ()" leaves only the clients
            ' query. If the client filter is also "CCliente in ()", the next check wins and only
            ' the members query is kept.
            If dr("colegiado_where").ToString() = "ccolegiadooficial in ()" Then
                aux = "Select " & dr("cliente_select") & " ,Movil from " & dr("cliente_from") & " where " & dr("cliente_where") & " order by " & dr("consulta_orderby")
            End If
            If dr("cliente_where").ToString() = "CCliente in ()" Then
                aux = "Select " & dr("colegiado_select") & " ,Movil from " & dr("colegiado_from") & " where " & dr("colegiado_where") & " order by " & dr("consulta_orderby")
            End If
        Next
        dt = Nothing
        cmd1 = Nothing
        Return aux

    End Function


    ''' <summary>
    ''' Picks a saved list and switches the form back to list mode, undoing an earlier CargarDatos.
    ''' </summary>
    Public Sub NombreLista(ByVal lista As String)
        nomListas = lista
        FromListas = True

    End Sub

    Public Sub HaySoloColegiados()
        SoloColegiados = True

    End Sub

    ''' <summary>
    ''' Sets the form to run vSQL as it is. The query must return codigo, nombre and Movil, and
    ''' every row is labelled "Colegiado".
    ''' </summary>
    Public Sub CargarDatos(ByVal vSQL As String, ByVal mensaje As String)

        FromListas = False
        txtContenido.Text = mensaje
        vSQLgrid = vSQL

    End Sub


    Private Sub CargarGrid(ByVal vsql As String)


        Dim dt As New DataTable
        Dim dr As DataRow
        Dim cmd As SqlCommand
        Dim i As Integer
        Dim contTodosColegiados As Integer = 0
        Dim contEnviadosColegiados As Integer = 0

        Try

            cmd = New SqlCommand(vsql, cn)
            dt = New DataTable()
            dt.Load(cmd.ExecuteReader())
            dt.TableName = "TABLALECTURA"
            For Each dr In dt.Rows
                ' The Agente cell is always "Colegiado" here, whatever the query returns.
                Me.gridlistas.Rows.Add(dr("codigo"), "Colegiado", dr("nombre"), dr("Movil"))
            Next

            For i = 0 To gridlistas.RowCount - 1
                If gridlistas.Rows(i).Cells("Movil").Value.ToString <> "" Then
                    gridlistas.Rows(i).Cells("Enviar").Value = True
                Else
                    gridlistas.Rows(i).Cells("Enviar").Value = False
                End If

            Next

            dt = Nothing
            cmd = Nothing

        Catch ex As Exception
            AlmacenarERROR("Incidencia-58", ex.Message, "LISTAS - CargarGridListas", False)
        End Try



    End Sub

    Private Sub CargarGridListasSoloColegiados()

        Dim dt As New DataTable
        Dim Consulta As String
        Dim dr As DataRow
        Dim cmd As SqlCommand
        Dim i As Integer


        Try

            ' Same lookup as CargarGridListas, but against the members-only definition table.
            Consulta = "Select * from  aux_busqueda_colegiados_sql where consulta_nombre='" + Replace(nomListas, "'", "''") + "'"
            Consulta = ConsultaFinalSoloColegiados(Consulta)
            cmd = New SqlCommand(Consulta, cn)
            dt = New DataTable()
            dt.Load(cmd.ExecuteReader())
            dt.TableName = "TABLALECTURA"
            gridlistas.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCellsExceptHeader

            For Each dr In dt.Rows
                ' Takes the code from NºCOL when that column exists and from ccolegiadooficial
                ' otherwise. The name comes from NOMBRE_COL, or from nombre when NOMBRE_COL is
                ' missing.
                Me.gridlistas.Rows.Add(If(dt.Columns.Contains("NºCOL"), dr("NºCOL"), dr("ccolegiadooficial")), "Colegiado", If(dt.Columns.Contains("NOMBRE_COL"), dr("NOMBRE_COL"), dr("nombre")), dr("Movil"))
            Next

            For i = 0 To gridlistas.RowCount - 1
                If gridlistas.Rows(i).Cells("Movil").Value.ToString <> "" Then
                    gridlistas.Rows(i).Cells("Enviar").Value = True
                Else
                    gridlistas.Rows(i).Cells("Enviar").Value = False
                End If

            Next


            dt = Nothing
            cmd = Nothing

        Catch ex As Exception
            AlmacenarERROR("Incidencia-58", ex.Message, "LISTAS - CargarGridListas", False)
        End Try

    End Sub
    ''' <summary>
    ''' Builds a single select with Movil added to the stored select list. As in ConsultaFinal, only
    ''' the last matching row is used.
    ''' </summary>
    Private Function ConsultaFinalSoloColegiados(ByVal sql As String)
        Dim aux As String = ""
        Dim cmd1 As New SqlCommand
        Dim dt As New DataTable
        dt = Nothing
        dt = New DataTable
        dt.TableName = "Tablalectura"
        cmd1 = New SqlCommand(sql, cn)
        dt.Load(cmd1.ExecuteReader())
        For Each dr As DataRow In dt.Rows
            aux = "Select " & dr("consulta_select") & " , Movil from " & dr("consulta_from") & " where " & dr("consulta_where") & " order by " & dr("consulta_orderby")
        Next
        dt = Nothing
        cmd1 = Nothing
        Return aux

    End Function

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Disposing the form closes it without sending anything.
        Dispose()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles cmdSMS.Click
        Dim Destinatarios As String = ""
        Dim contTodosColegiados As Integer = 0
        Dim contEnviadosColegiados As Integer = 0
        Dim URLpeticion As String
        Dim User As String
        Dim Pass As String
        Dim Sms1 As String
        Dim InsertarSQL As String

        Try

            User = G_SMS_Usuario
            Pass = G_SMS_Pass

            ' Called once, before any per-message AlmacenarERROR_SMS call in the loop below.
            AlmacenarERROR_SMS_LIMPIAR_ERRORES()

            For i = 0 To gridlistas.RowCount - 1
                ' Only rows whose Enviar cell is exactly True are sent. Unticked rows and empty
                ' cells are skipped.
                Select Case gridlistas.Rows(i).Cells("Enviar").Value
                    Case True
                        contTodosColegiados = contTodosColegiados + 1
                        Select Case G_SMS_PROVEEDOR
                            Case "descomsms"
                                ' Adds the prefix in front of the stored number, so "612345678"
                                ' becomes "0034612345678". All parameters are URL-encoded, so
                                ' spaces and accents in the text pass through.
                                Destinatarios = "0034" & gridlistas.Rows(i).Cells("Movil").Value
                                URLpeticion = G_SMS_URL & "/dmapi/dmsend.php?usuario=" & System.Web.HttpUtility.UrlEncode(User) & "&clave=" & System.Web.HttpUtility.UrlEncode(Pass) & "&idc=" & System.Web.HttpUtility.UrlEncode(G_SMS_ID) & "&dest=" & System.Web.HttpUtility.UrlEncode(Destinatarios) & "&texto=" & System.Web.HttpUtility.UrlEncode(txtContenido.Text)

                            Case "afilnet"
                                ' This provider takes the shorter prefix, so "612345678" becomes
                                ' "34612345678". The sender comes from G_SMS_REMITENTE.
                                Destinatarios = "34" & gridlistas.Rows(i).Cells("Movil").Value
                                URLpeticion = G_SMS_URL & "/api/http/?class=sms&method=sendsms&user=" & System.Web.HttpUtility.UrlEncode(User) & "&password=" & System.Web.HttpUtility.UrlEncode(Pass) & "&from=" & System.Web.HttpUtility.UrlEncode(G_SMS_REMITENTE) & "&to=" & System.Web.HttpUtility.UrlEncode(Destinatarios) & "&sms=" & System.Web.HttpUtility.UrlEncode(txtContenido.Text) & "&scheduledatetime=&output="

                        End Select

                        Dim peticion As Net.WebRequest

                        'Creamos la peticion, en este caso request
                        ' PETICION NORMAL
                        peticion = Net.WebRequest.Create(URLpeticion)
                        Dim respuestapeticion As Net.WebResponse

                        'Obtenemos la respuesta de la quest
                        'Obtenemos un stream
                        respuestapeticion = peticion.GetResponse
                        ' The raw response body is read in full, because it is both logged and
                        ' saved as the row's estado.
                        Dim StreamLectura As New StreamReader(respuestapeticion.GetResponseStream)
                        Dim sStreamContenido As String = StreamLectura.ReadToEnd

                        AlmacenarERROR_SMS(Destinatarios, sStreamContenido, Me.Text, txtContenido.Text)
                        ' Line feeds are removed from the response before it is stored as the
                        ' estado column.
                        Dim VmensajeEnviado As String = sStreamContenido.Replace(Chr(10), "")
                        ' Every text value has its quotes doubled. The date is G_FechaServidor_S,
                        ' so all rows sent in one click get the same fecha value.
                        InsertarSQL = "INSERT INTO historicoSMS (cod,agente,nombre,movil,mensaje,fecha,estado)VALUES ('" & Replace("" & gridlistas.Rows(i).Cells("COD").Value, "'", "''") & "','" & Replace("" & gridlistas.Rows(i).Cells("Agente").Value, "'", "''") & "','" & Replace("" & gridlistas.Rows(i).Cells("Nombre").Value, "'", "''") & "','" & Replace("" & gridlistas.Rows(i).Cells("Movil").Value, "'", "''") & "','" & Replace(txtContenido.Text, "'", "''") & "','" & G_FechaServidor_S & "','" & Replace(VmensajeEnviado, "'", "''") & "')"
                        Dim resultado As Long
                        resultado = LanzarSQL(InsertarSQL, "cn")
                        ' A row counts as saved when LanzarSQL returns zero or more. The saved
                        ' count is compared with the ticked count after the loop.
                        If resultado >= 0 Then
                            contEnviadosColegiados = contEnviadosColegiados + 1
                        End If


                        'Cerramos el stream y la respuesta
                        StreamLectura.Close()
                        respuestapeticion.Close()
                End Select
            Next

            ' A warning shows only when fewer rows were saved than were sent. An exception in any
            ' row jumps to the Catch, which skips the remaining rows, this check, and opening the
            ' error file.
            If contTodosColegiados = contEnviadosColegiados Then
            Else
                'aqui mensaje de FALLO
                MsgBox("No se han guardado los mensajes en la BD")
            End If
            ' Opens the file at G_SMS_erroresSMS with its default program so the user can see the
            ' provider responses.
            System.Diagnostics.Process.Start(G_SMS_erroresSMS)

        Catch ex As Exception
            AlmacenarERROR("Incidencia-352", ex.Message, "envio sms", False)
        End Try
    End Sub


End Class

' Searches contracts: it turns the form's search boxes and state combo into SQL, then either fills
' the fxg_busqueda grid or opens one contract in an fCONTRATOS window. BuscarRegistros builds the
' query in parts (select list, joined FROM, WHERE pieces, ORDER BY) and passes them to
' rellenar_flexgrid_Busquedas_2. It clears the shared SQLTablas, SQLWhere and SQLWhere2 fields
' before the CampoBusqueda calls and passes their values on afterwards. BuscarRegistros2 looks up
' a single record by contract, visa, work or digital number. FBusqueda_Agregar_Movimiento_Contrato
' writes a parameterised row to Contrato_Movimientos over the shared cn connection and logs
' failures with AlmacenarERROR rather than raising them.
Partial Public Class fbusquedacon
    Inherits System.Windows.Forms.Form

    Private Sub FBusqueda_Agregar_Movimiento_Contrato(Denominacion As String, f_ncontrato As Long, Optional GrabarEstado As Boolean = False, Optional Descripcion As String = "")

        Dim encabezado As String
        Dim denom1, desc1, d, coment2 As String
        Dim parentesis As String

        ' The column list and the VALUES placeholders must stay in the same order: ncontrato,
        ' denominacion, descripcion, usuario. The placeholders are joined in that order on the
        ' line that sets CommandText.
        encabezado = "insert into Contrato_Movimientos (mov_ncontrato,mov_denominacion,mov_descripcion,mov_usuario) VALUES (@ncontrato"
        parentesis = ")"

        denom1 = ",@denominacion"
        d = ",@usuario"


        desc1 = ""
        coment2 = ""

        Dim gsentencia As String = ""

        Try
            Dim sentenciacn As SqlClient.SqlCommand
            sentenciacn = New SqlClient.SqlCommand
            sentenciacn.Connection = cn

            ' Appending to the empty desc1 turns a Nothing description into an empty string. Left
            ' then cuts it to 255 characters, so a 300-character description is stored as its
            ' first 255.
            desc1 = Microsoft.VisualBasic.Left(Descripcion & desc1, 255)

            sentenciacn.Parameters.AddWithValue("@ncontrato", f_ncontrato)
            ' If(x, "") sends an empty string instead of a null when the denomination or the user
            ' name is Nothing.
            sentenciacn.Parameters.AddWithValue("@denominacion", If(Denominacion, ""))
            sentenciacn.Parameters.AddWithValue("@usuario", If(variables.G_Usuario_Nombre, ""))
            sentenciacn.Parameters.AddWithValue("@descripcion", desc1)

            ' desc1 is reused as placeholder text here. Its value has already been bound to
            ' @descripcion, so this reassignment must stay after the AddWithValue call.
            desc1 = ",@descripcion"

            sentenciacn.CommandText = encabezado & denom1 & desc1 & d & parentesis
            sentenciacn.ExecuteNonQuery()

        Catch ex As Exception
            ' Errors are logged but not rethrown, so the caller gets no sign that the movement row
            ' was not written.
            AlmacenarERROR("Incidencia-162", ex.Message & " " & encabezado & denom1 & desc1 & parentesis, "Agregar_Movimiento_Contrato", False)
        End Try
    End Sub

    Private Sub BuscarRegistros()
        Dim Campos, gsentencia As String
        Dim Incidencia As String

        Dim Txt_where As String = ""
        Dim correcto As Boolean = False
        Dim estado_bus As Integer
        Dim mensaje_estado As String
        Dim NumberOfPages As Integer

        Dim sentencia, from_union, where_orden As String
        Dim jsoncadena As String
        Dim descripcion_estado As String

        Try
            Me.Cursor = Cursors.WaitCursor

            ' These shared fragments are cleared on every search so conditions from an earlier
            ' search do not carry over.
            SQLTablas = ""
            SQLWhere = ""
            SQLWhere2 = ""

            descripcion_estado = ""

            Campos = funcionesContratos.fCAMPOS_BUSQUEDA_CONTRATOS()
            gsentencia = " FROM contratos " &
                " LEFT JOIN ContratosColegiados ON NContrato=CNContrato " &
                " left join contratadopor on ncontrato=CPorContrato " &
                " left join  colegiados on ccolegiado= CCColegiado " &
                " left join  propietarios on CPorPropietario = CodPropietario " &
                " left join  ESTADISTICA on NCONTRATO = ENCONTRATO "


            Dim ultimos As Long
            ' Both checks must pass before TOP is added. For example, "50" gives "Select top (50)"
            ' followed by the field list. "5.5" passes IsNumeric but fails Long.TryParse with
            ' NumberStyles.Integer, so the query falls back to no row limit.
            If (IsNumeric(Me.TxtUltimos.Text)) AndAlso Long.TryParse(Me.TxtUltimos.Text.Trim(), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, ultimos) Then
                Dim provincia As String
                provincia = UCase(G_Provincia_s)
                sentencia = "Select top (" & ultimos.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")" & Campos
            Else
                sentencia = "Select" & Campos
            End If

            ' numPropietarios is set to 1 before the search boxes are processed. If it is 0 after
            ' the CampoBusqueda calls, a warning is shown and no query runs.
            numPropietarios = 1
            If Not txt_busqueda0.Text = "" Then Call CampoBusqueda(0)
            If Not txt_busqueda1.Text = "" Then Call CampoBusqueda(1)
            If Not txt_busqueda2.Text = "" Then Call CampoBusqueda(2)
            If Not txt_busqueda3.Text = "" Then Call CampoBusqueda(3)
            If Not txt_busqueda4.Text = "" Then Call CampoBusqueda(4)
            If Not txt_busqueda5.Text = "" Then Call CampoBusqueda(5)

            ' "1=1" lets every later condition start with " and " without checking whether it is
            ' the first.
            where_orden = " Where 1=1 "
            from_union = " order by codexpediente desc"

            Select Case cmbEstados.Text
                Case "TODOS"
                Case "VISADOR-Ok (ORD MODIFICACION)"
                    from_union = " order by CONTRATOS.fecha_ultima_modificacion desc,codexpediente desc"
                    descripcion_estado = " and (cestadodigital=14)"
                Case "ALTA+ANEX+CORREG+RECEP+VIS_PEND+LIE+LOE"
                    descripcion_estado = " and (cestadodigital=0 OR cestadodigital=1 OR cestadodigital=10 OR cestadodigital=11 OR cestadodigital=13  OR cestadodigital=17  OR cestadodigital=18 )"
                    from_union = " order by CONTRATOS.fecha_ultima_modificacion desc,codexpediente desc"
                Case "ANEX+CORREG+RECEP+VIS_PEND"
                    descripcion_estado = " and (cestadodigital=1 OR cestadodigital=10 OR cestadodigital=11 OR cestadodigital=13 )"
                    from_union = " order by CONTRATOS.fecha_ultima_modificacion desc,codexpediente desc"
                Case "LIE - LIBRO INCIDENCIAS"
                    descripcion_estado = " and (cestadodigital=17)"
                Case "LOE - LIBRO ORDENES"
                    descripcion_estado = " and (cestadodigital=18)"

                Case Else
                    estado_bus = F_EstadoContrato_2(Me.cmbEstados.Text)
                    descripcion_estado = " and cestadodigital=" & estado_bus
            End Select

            If (numPropietarios = 0) Then
                Dim mensaje = "No existe el propietario"
                MsgBox(mensaje, MsgBoxStyle.Exclamation)
            Else
                ' The state filter and Txt_where are appended after SQLWhere2, so they end up in
                ' the last WHERE fragment.
                rellenar_flexgrid_Busquedas_2(sentencia, gsentencia & SQLTablas, where_orden, SQLWhere, SQLWhere2 & descripcion_estado & Txt_where, from_union)
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Dim mensaje = "Incidencia: " & Err.Number & " " & Err.Description
            MsgBox(mensaje, MsgBoxStyle.Critical, "GESCOAAT")
            AlmacenarERROR("Incidencia-85", mensaje, "FALLO FUNCION BUSQUEDA EN fbusquedas2", False)
        End Try
        ' The cursor is reset here too because the Catch path skips the reset inside the Try.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BuscarRegistros2()


        Dim gsentencia As String = ""
        Dim Codbusqueda As String = "0"
        Dim longitud1, i As Integer
        Dim campo As String
        Dim tamano As Integer
        Dim correcto As Boolean = True
        Dim ano As String
        Dim tipobusqueda As Integer




        ' Only the first non-empty number box is used, in this order: contract, visa, work,
        ' digital. If all four are empty, tipobusqueda stays 0 and Case 0 runs with Codbusqueda
        ' "0". correcto then stays True, so no window opens.
        If TNumContrato2.Text <> "" Then
            tipobusqueda = 0
        ElseIf Me.TnumVisado2.Text <> "" Then
            tipobusqueda = 1
        ElseIf Me.TNumObra2.Text <> "" Then
            tipobusqueda = 2
        ElseIf Me.TNumDigital2.Text <> "" Then
            tipobusqueda = 3
        End If


        Select Case tipobusqueda
            Case 0
                If TNumContrato2.Text <> "" Then
                    tamano = Len(Me.TNumContrato2.Text)
                    Codbusqueda = Me.TNumContrato2.Text
                    ' The number is left-padded with zeros to five characters, so "42" becomes
                    ' "00042". When the number already has five or more characters the loop runs
                    ' zero times.
                    For i = 1 To 5 - tamano
                        Codbusqueda = "0" & Codbusqueda
                    Next
                    correcto = False
                End If
                If Trim(Me.TNumContrato1.Text) <> "" Then
                    campo = "codexpediente='C-" + Me.TNumContrato1.Text.Replace("'", "''") + "/" & Codbusqueda.Replace("'", "''") & "'"
                    ano = Me.TNumContrato1.Text
                Else
                    ' With no year typed, the year of G_FechaServidor_S is used. For example, "42"
                    ' matches codexpediente 'C-' + that year + '/00042'.
                    campo = "codexpediente ='C-" & Year(G_FechaServidor_S) & "/" & Codbusqueda.Replace("'", "''") & "'"
                    ano = Year(G_FechaServidor_S)
                End If
                gsentencia = "select * from contratos where " & campo

            Case 1
                If Me.TnumVisado2.Text <> "" Then
                    tamano = Len(Me.TnumVisado2.Text)
                    Codbusqueda = Me.TnumVisado2.Text
                    For i = 1 To 5 - tamano
                        Codbusqueda = "0" & Codbusqueda
                    Next
                    correcto = False
                End If
                If Trim(Me.TnumVisado1.Text) <> "" Then
                    campo = "codvisado='V-" + Me.TnumVisado1.Text.Replace("'", "''") + "/" & Codbusqueda.Replace("'", "''") & "'"
                    ano = Me.TnumVisado1.Text
                Else
                    campo = "codvisado ='V-" & Year(G_FechaServidor_S) & "/" & Codbusqueda.Replace("'", "''") & "'"
                    ano = Year(G_FechaServidor_S)
                End If
                gsentencia = "select * from contratos where " & campo
            Case 2
                If Me.TNumObra2.Text <> "" Then
                    tamano = Len(Me.TNumObra2.Text)
                    Codbusqueda = Me.TNumObra2.Text

                    For i = 1 To 5 - tamano
                        Codbusqueda = "0" & Codbusqueda
                    Next
                    correcto = False
                End If
                If Trim(Me.TNumObra1.Text) <> "" Then
                    ' Unlike the contract and visa cases, this code is escaped once as a whole
                    ' when it is placed in the WHERE clause below.
                    campo = "E-" & Me.TNumObra1.Text & "/" & Codbusqueda
                    ano = Me.TNumObra1.Text
                Else
                    campo = "E-" & Year(G_FechaServidor_S) & "/" & Codbusqueda
                    ano = Year(G_FechaServidor_S)
                End If


                gsentencia = " FROM contratos " &
                " LEFT JOIN ContratosColegiados ON NContrato=CNContrato " &
                " left join contratadopor on ncontrato=CPorContrato " &
                " left join  colegiados on ccolegiado= CCColegiado " &
                " left join  propietarios on CPorPropietario = CodPropietario " &
                " left join  ESTADISTICA on NCONTRATO = ENCONTRATO " &
                " WHERE cCodigoObra = '" + campo.Replace("'", "''") + "'"
                ' A work code can match several contracts, so this case fills the grid with the
                ' full search field list. Setting correcto = True then stops an fCONTRATOS window
                ' from opening.
                gsentencia = " SELECT " &
                funcionesContratos.fCAMPOS_BUSQUEDA_CONTRATOS() & gsentencia

                rellenar_flexgrid_Busquedas_2(gsentencia, "", "", "", "", "")
                Me.fxg_busqueda.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                correcto = True
            Case 3
                Dim numDigital As Long
                ' A digital number that does not parse as a Long leaves gsentencia empty, so
                ' nothing opens.
                If Me.TNumDigital2.Text <> "" AndAlso Long.TryParse(Me.TNumDigital2.Text.Trim(), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, numDigital) Then
                    gsentencia = "select * from contratos where cncontratoexportacion=" & numDigital.ToString(System.Globalization.CultureInfo.InvariantCulture)
                    correcto = False
                End If
        End Select


        ' The window is created as an MDI child of FORM_PRINCIPAL. It is shown only when
        ' MostrarContrato returns True.
        If gsentencia <> "" And correcto = False Then
            Dim fcontrato As New fCONTRATOS
            fcontrato.MdiParent = FORM_PRINCIPAL
            If fcontrato.MostrarContrato(gsentencia) = True Then fcontrato.Show()
        End If

    End Sub

    Private Sub LimpiarGrid()
        ' Removes the result rows and the grid's data binding.
        Me.fxg_busqueda.Rows.Clear()
        Me.fxg_busqueda.DataSource = Nothing
    End Sub


End Class

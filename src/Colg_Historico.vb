''' <summary>
''' Records a status change for one member and keeps its history. The form collects a date, an
''' ALTA/BAJA choice, three category values, an address-change flag and notes. It writes these onto
''' the member's row in colegiados, appends one row to colegiado_movcolegiado and reloads the
''' history grid. L_ccolegiado is the shared key: CargarGrid_HistoricoAltasBajascolegiado sets it,
''' and saving, deleting and returning to the member form all read it. btn_guardar_Click updates the
''' member row first and only then calls grabar_registroMovimiento, which reads the same controls
''' again to build its INSERT.
''' </summary>
Public Class Colg_Historico
    ''' <summary>
    ''' Key of the member shown; while it is zero the history grid is not loaded.
    ''' </summary>
    Public L_ccolegiado As Long
    ''' <summary>
    ''' Member form that Button2 closes before it opens a new one on the same key.
    ''' </summary>
    Public FormOrigenColegiado As New fcolegiados
    Dim L_NombreColegiado As String
    Dim L_codColegiadoOficial As String
    Private Sub Colg_Historico_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Disposing on close releases the form, so a closed instance cannot be shown again.
        Me.Dispose()
    End Sub
    Private Sub Colg_Historico_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The date defaults to the server date string.
        fecha.Text = G_FechaServidor_S
        cmb1.Items.Add("ALTA")
        cmb1.Items.Add("BAJA")
        ' GROUP BY on each column fills the three combos with the distinct values already stored
        ' in colegiados, so they list only values that are already in use.
        RellenarCombo("Select cSituacion from colegiados group by cSituacion ORDER BY cSituacion", cmb2, "cn")
        RellenarCombo("Select cEjerciente from colegiados group by cEjerciente ORDER BY CEJERCIENTE", cmb3, "cn")
        RellenarCombo("Select Acreditado from colegiados group by Acreditado ORDER BY ACREDITADO", cmb4, "cn")

    End Sub
    Private Sub btn_guardar_Click(sender As Object, e As EventArgs) Handles btn_guardar.Click
        'se ha escrito una nueva situacion, le damos de alta y ponemos la fecha en cuestion
        'grabaremos todo en la tabla colegiados y en la tabla historico de situaciones
        Dim auxSituBaja As String
        Dim auxActiva = False
        Dim AuxCambiarColegiado As Boolean = False
        Dim auxBaja = False
        Dim auxCargoSituacion = False
        Dim auxCargoEjerciente = False
        Dim auxAcreditado = False
        Dim auxMovDireccion = False
        Dim G_dataset_qy As New DataSet
        Dim conalta As Boolean = False
        Dim conBaja As Boolean = False
        'comprobacion alta
        If fecha.Text <> "" Then
            If IsDate(fecha.Text) = False Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        If cmb1.Text <> "" Then
            ' Only the exact text ALTA counts as an alta; any other non-empty text in cmb1 takes
            ' the baja branch.
            If cmb1.Text = "ALTA" Then
                auxActiva = True
                If txtObservaciones.Text <> "" Then
                    auxSituBaja = txtObservaciones.Text
                End If
                ' For an alta the reason is optional. The notes text pre-fills the prompt, and the
                ' answer is copied into the notes only when they were empty.
                auxSituBaja = InputBox("BREVEMENTE, MOTIVO DEL ALTA", "CAUSA ALTA", auxSituBaja)
                If auxSituBaja <> "" Then
                    If txtObservaciones.Text = "" Then
                        txtObservaciones.Text = auxSituBaja
                    End If
                End If
                ' This flag is reused below to stamp fecha_alta_activatie with the form date.
                conalta = LanzarSQL_boolean("Select conActivatie from Colegiados where ccolegiado=" & L_ccolegiado, "cn")
                If conalta Then
                    MsgBox("El colegiado pertenecía a Activatie" & vbCrLf & "Se dará como fecha alta en Activatie la actual." & vbCrLf & "Se comunicará en el próximo listado")


                End If

            Else
                If txtObservaciones.Text <> "" Then
                    auxSituBaja = txtObservaciones.Text
                End If
                ' For a baja the reason is required, so an empty answer exits and nothing is
                ' saved.
                auxSituBaja = InputBox("BREVEMENTE, MOTIVO DE LA BAJA", "CAUSA BAJA", auxSituBaja)
                If auxSituBaja <> "" Then
                    If txtObservaciones.Text = "" Then
                        txtObservaciones.Text = auxSituBaja
                    End If
                Else
                    MsgBox("¡¡¡Es obligatorio un motivo!!!")
                    Exit Sub
                End If

                auxBaja = True
                ' When this flag is set, fecha_alta_activatie is cleared to DBNull further down.
                conBaja = LanzarSQL_boolean("Select conActivatie from Colegiados where ccolegiado=" & L_ccolegiado, "cn")
                If conBaja Then
                    MsgBox("El colegiado pertenecía a Activatie. En la próxima comunicación se dará baja.")
                End If

            End If
            AuxCambiarColegiado = True
        End If

        ' Each non-empty combo or the checked address box marks a field and sets
        ' AuxCambiarColegiado. If none is set, neither the member row nor the history is written.
        If cmb2.Text <> "" Then
            auxCargoSituacion = True
            AuxCambiarColegiado = True
        End If
        If cmb3.Text <> "" Then
            auxCargoEjerciente = True
            AuxCambiarColegiado = True

        End If
        If cmb4.Text <> "" Then
            auxAcreditado = True
            AuxCambiarColegiado = True
        End If
        If chequedDireccion.Checked = True Then
            auxMovDireccion = True
            AuxCambiarColegiado = True
        End If
        If AuxCambiarColegiado Then
            ' Loads the single member row. The command builder derives the UPDATE from this
            ' SELECT, which requires the table to have a primary key or unique column.
            Dim da_G As New SqlClient.SqlDataAdapter("Select * from colegiados where ccolegiado=" & L_ccolegiado, cn)
            da_G.Fill(G_dataset_qy, "TABLA")
            Dim cm As New SqlClient.SqlCommandBuilder(da_G)
            da_G.UpdateCommand = cm.GetUpdateCommand
            For Each row As DataRow In G_dataset_qy.Tables("TABLA").Rows
                If auxActiva Then
                    row.Item("FECHACOLEGIADO") = fecha.Text
                    row.Item("SITUACION") = "Alta"
                End If
                ' The prompted reason goes to CausaBaja for an alta as well as for a baja.
                If auxSituBaja <> "" Then
                    row.Item("CausaBaja") = auxSituBaja
                End If
                If auxBaja = True Then
                    row.Item("FECHABAJA") = fecha.Text
                    row.Item("SITUACION") = "Baja"
                End If
                If auxCargoSituacion Then
                    row.Item("csituacion") = cmb2.Text
                End If
                If auxCargoEjerciente Then
                    row.Item("CEJERCIENTE") = cmb3.Text
                End If
                If auxAcreditado Then
                    row.Item("ACREDITADO") = cmb4.Text
                End If
                ' This test runs after the combo values have been applied, so it sees a newly
                ' chosen ACREDITADO, in any case. On an alta, FECHABAJA becomes 31 December of the
                ' server year when the prefix is CO. Otherwise it is the alta date plus 30 days;
                ' for example, an alta on 15/01 gives 14/02.
                If UCase(row("ACREDITADO").ToString()) = UCase("ACREDITADO") Then
                    If auxActiva Then
                        Dim fechaBaja As Date = CDate(fecha.Text)
                        Dim ProvinciaColegio = G_ProvinciaColegio_Prefijo
                        If ProvinciaColegio = "CO" Then
                            row.Item("FECHABAJA") = "31/12/" & Year(G_FechaServidor_S)
                        Else
                            row.Item("FECHABAJA") = fechaBaja.AddDays(30)
                        End If
                    End If
                End If
                ' conalta and conBaja come from opposite branches, so at most one of them is true.
                If conalta = True Then
                    row.Item("fecha_alta_activatie") = fecha.Text
                End If
                If conBaja = True Then
                    row.Item("fecha_alta_activatie") = DBNull.Value
                End If

                ' A wsActualizar of 1 is kept. Any other number, a null or a non-numeric value
                ' becomes 2; for example, 0 becomes 2 and NULL becomes 2.
                If IsNumeric(row.Item("wsActualizar")) Then
                    If row("wsActualizar") <> 1 Then row("wsActualizar") = 2
                Else
                    row.Item("wsActualizar") = 2
                End If
            Next
            ' The movement row is inserted only after this update. If the update throws, the
            ' history is left unchanged.
            da_G.Update(G_dataset_qy, "TABLA")
            grabar_registroMovimiento()
        End If

    End Sub
    ''' <summary>
    ''' Builds an INSERT that names only the columns whose control has a value. coma starts empty,
    ''' so the first column gets no leading comma. With BAJA and notes x, it yields
    ''' "(nmov,estado,observaciones, fechacambio, ccolegiado) VALUES
    ''' (0,'BAJA','x','&lt;date&gt;',&lt;key&gt;)".
    ''' </summary>
    Private Sub grabar_registroMovimiento()
        Dim sSQLini = ""
        Dim sSQLcampos = ""
        Dim sSQLvalores = ""
        Dim sSQLcampos2 = ""
        Dim sSQLvalores2 = ""
        Dim coma = ""
        Dim existenCambios = False
        sSQLini = "INSERT INTO colegiado_movcolegiado (nmov,"
        If cmb1.Text <> "" Then
            sSQLcampos = "estado"
            ' Doubling each single quote keeps user text inside its SQL literal.
            sSQLvalores = "'" & Replace(cmb1.Text, "'", "''") & "'"
            coma = ","
        End If
        If cmb2.Text <> "" Then
            'ponemos situacion
            sSQLcampos = sSQLcampos & coma & "situacion"
            sSQLvalores = sSQLvalores & coma & "'" & Replace(cmb2.Text, "'", "''") & "'"
            coma = ","
        End If
        If cmb3.Text <> "" Then
            'ponemos Categoria
            sSQLcampos = sSQLcampos & coma & "Categoria"
            sSQLvalores = sSQLvalores & coma & "'" & Replace(cmb3.Text, "'", "''") & "'"
            coma = ","
        End If

        If cmb4.Text <> "" Then
            'ponemos Reg Colegial
            sSQLcampos = sSQLcampos & coma & "tipoprofesional"
            sSQLvalores = sSQLvalores & coma & "'" & Replace(cmb4.Text, "'", "''") & "'"
            coma = ","
        End If
        If chequedDireccion.Checked Then
            'ponemos cambio domicilio
            sSQLcampos = sSQLcampos & coma & "cambioDireccion"
            ' The address change is stored as the literal 1.
            sSQLvalores = sSQLvalores & coma & "1"
            coma = ","
        End If
        If txtObservaciones.Text <> "" Then
            'ponemos observaciones
            sSQLcampos = sSQLcampos & coma & "observaciones"
            sSQLvalores = sSQLvalores & coma & "'" & Replace(txtObservaciones.Text, "'", "''") & "'"
            coma = ","
        End If
        ' With no columns collected nothing is inserted, and an invalid date also blocks the
        ' insert.
        If sSQLcampos <> "" Then
            existenCambios = True
            If IsDate(fecha.Text) Then
                sSQLcampos = sSQLcampos & ", fechacambio"
                sSQLvalores = sSQLvalores & ",'" & fecha.Text & "'"
            Else
                existenCambios = False
            End If
            sSQLcampos = sSQLcampos & ", ccolegiado"
            sSQLvalores = sSQLvalores & "," & L_ccolegiado
            sSQLini = sSQLini & sSQLcampos & ") VALUES (0," & sSQLvalores & ")"

        End If

        If existenCambios = True Then
            lblMensajes.Visible = True
            ' A result greater than zero counts as success and triggers the grid reload.
            If LanzarSQL(sSQLini, "cn") > 0 Then
                lblMensajes.Text = "Se guardó correctamente"
                CargarGrid_HistoricoAltasBajascolegiado(L_ccolegiado)
            Else
                lblMensajes.Text = "No se agregó"
            End If
        End If


    End Sub
    Public Sub CargarGrid_HistoricoAltasBajascolegiado(ByVal tcodcolegiado As Long)
        ' Calling this method is how the form gets its key. The header shows the official code
        ' followed by the name.
        L_ccolegiado = tcodcolegiado

        'aquí mostraremos el historico
        L_NombreColegiado = LanzarSQL_String("select nombre from colegiados where ccolegiado=" & L_ccolegiado, "cn")
        L_codColegiadoOficial = LanzarSQL_String("select ccolegiadooficial from colegiados where ccolegiado=" & L_ccolegiado, "cn")
        Me.txtColegiado.Text = L_codColegiadoOficial & " " & L_NombreColegiado


        Dim G_Datatable_qy As New DataTable

        ' Joins the movements to the member, newest first. Button1 reads the aliases Estado,
        ' fecha, Situacion and Reg.Colegial by name.
        Dim sSQL = "Select m.clave,m.estado as Estado, m.fechacambio as fecha,    m.situacion as Situacion," &
                 "m.Categoria,  m.tipoprofesional as [Reg.Colegial],cambioDireccion as [Cambio Dirección], m.observaciones" &
                 "  from colegiado_movcolegiado as M, colegiados as C WHERE c.ccolegiado=m.ccolegiado and c.ccolegiado=" & tcodcolegiado & " ORDER BY fechacambio desc"
        ' A zero key leaves the grid unbound.
        If L_ccolegiado <> 0 Then
            Dim da_G As New SqlClient.SqlDataAdapter(sSQL, cn)
            da_G.Fill(G_Datatable_qy)
            Me.midatagrid.DataSource = G_Datatable_qy
            Me.midatagrid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
            Me.midatagrid.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            Me.midatagrid.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            ' Columns are addressed by their position in the SELECT: 7 is observaciones and 0 is
            ' clave. Clave is hidden but still read by Button1.
            Me.midatagrid.Columns(7).Width = 300
            Me.midatagrid.Columns(0).Visible = False
        End If

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        FormOrigenColegiado.Close()

        Dim P_fcolegiados As New fcolegiados
        P_fcolegiados.MdiParent = FORM_PRINCIPAL
        ' Reopens the member form as an MDI child, loaded with the same key before this form
        ' closes.
        Call P_fcolegiados.Mostrarcolegiado("Select * from Colegiados WHERE ccolegiado=" & L_ccolegiado)
        P_fcolegiados.Show()
        Me.Close()
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub midatagrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles midatagrid.CellContentClick

    End Sub

    ''' <summary>
    ''' Acts on the row of the first selected cell. With no selection the indexer throws, and the
    ''' Catch reports that nothing was deleted.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Dim ClaveRegistro As Long = midatagrid.Rows(midatagrid.SelectedCells(0).RowIndex).Cells("clave").Value
            Dim sAnd1 As String = "Desea eliminar el estado del " & midatagrid.Rows(midatagrid.SelectedCells(0).RowIndex).Cells("fecha").Value
            Dim detalles = ""
            ' The confirmation summary lists only the columns that hold a value in the selected
            ' movement.
            If Not IsDBNull(midatagrid.Rows(midatagrid.SelectedCells(0).RowIndex).Cells("Estado").Value) Then
                detalles = detalles & " cambio estado Alta: " & midatagrid.Rows(midatagrid.SelectedCells(0).RowIndex).Cells("Estado").Value
            End If
            If Not IsDBNull(midatagrid.Rows(midatagrid.SelectedCells(0).RowIndex).Cells("Situacion").Value) Then
                detalles = detalles & " cambio estado Situacion: " & midatagrid.Rows(midatagrid.SelectedCells(0).RowIndex).Cells("Situacion").Value
            End If
            If Not IsDBNull(midatagrid.Rows(midatagrid.SelectedCells(0).RowIndex).Cells("Categoria").Value) Then
                detalles = detalles & " cambio estado Categoria: " & midatagrid.Rows(midatagrid.SelectedCells(0).RowIndex).Cells("Categoria").Value
            End If
            If Not IsDBNull(midatagrid.Rows(midatagrid.SelectedCells(0).RowIndex).Cells("Reg.Colegial").Value) Then
                detalles = detalles & " cambio estado Reg.Colegial: " & midatagrid.Rows(midatagrid.SelectedCells(0).RowIndex).Cells("Reg.Colegial").Value
            End If
            If Not IsDBNull(midatagrid.Rows(midatagrid.SelectedCells(0).RowIndex).Cells("Cambio Dirección").Value) Then
                ' The address flag appears in the summary only when it is stored as true.
                If CBool(midatagrid.Rows(midatagrid.SelectedCells(0).RowIndex).Cells("Cambio Dirección").Value) Then detalles = detalles & " cambio dirección "
            End If
            If vbOK = MsgBox(sAnd1 & vbNewLine & detalles, vbOKCancel, "MOVIMIENTOS COLEGIALES") Then
                ' Deletes only the history row by its clave; the values already written to
                ' colegiados stay as they are.
                Dim sSQL = "DELETE FROM colegiado_movcolegiado WHERE CLAVE=" & ClaveRegistro
                If Not LanzarSQL(sSQL, "cn") > 0 Then
                    MsgBox("No se eliminó el registro", MsgBoxStyle.Information, "MOVIMIENTOS COLEGIALES")
                Else
                    CargarGrid_HistoricoAltasBajascolegiado(L_ccolegiado)
                End If
            End If

        Catch ex As Exception
            ' The error is logged with this incidence code and location, and the user sees the
            ' same message as a failed delete.
            AlmacenarERROR("Incidencia-207", ex.Message, "Colg_historico-Button1_Click", False)
            MsgBox("No se eliminó el registro", MsgBoxStyle.Information, "MOVIMIENTOS COLEGIALES")
        End Try

    End Sub

End Class

Imports System.Data.SqlClient
Public Class fclientes
    ''' <summary>
    ''' Chooses between insert and update in Almacenar. It starts False and nothing in this class
    ''' sets it to True; Mostrarcliente resets it to False.
    ''' </summary>
    Public EsNUEVO As Boolean = False
    ''' <summary>
    ''' Province used for the last fill of the municipality combo, so cbomunicipio_MouseDown can
    ''' skip the database query while the province is unchanged.
    ''' </summary>
    Public ProvinciaenCombo As String
    ''' <summary>
    ''' Municipality used for the last fill of the postcode combo, cached the same way as
    ''' ProvinciaenCombo.
    ''' </summary>
    Public MunicipioenCombo As String
    Private Sub fclientes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Double buffering with all painting done in WM_PAINT and user painting reduces flicker
        ' when the form redraws.
        Me.SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        label.Visible = False
        ' Only the province list is filled at load, with one entry per distinct province in
        ' PUEBLOS; the municipality and postcode combos are filled later, on mouse down.
        funcionesGenerales.RellenarCombo("Select Provincia from PUEBLOS group by Provincia order by provincia", Me.CboProvincia, "cn")
        ' Both FUNDACION entries start hidden and are shown only in the two cases below; any other
        ' value of G_ProvinciaColegio leaves them hidden.
        RegistroEntradasFUNDACIONToolStripMenuItem.Visible = False
        RegistroSalidasFUNDACIONToolStripMenuItem.Visible = False

        ' UCase makes the match case-insensitive, so "Tenerife" also selects the first case.
        Select Case UCase(G_ProvinciaColegio)
            Case "TENERIFE"
                RegistroEntradasFUNDACIONToolStripMenuItem.Visible = True
                RegistroSalidasFUNDACIONToolStripMenuItem.Visible = True
                ' Only the captions change for Tenerife; the click handlers still open the
                ' "Entrada Fundacion" and "Salida Fundacion" registers.
                RegistroEntradasFUNDACIONToolStripMenuItem.Text = "Registro Entradas PREMAAT"
                RegistroSalidasFUNDACIONToolStripMenuItem.Text = "Registro Salidas PREMAAT"
            Case "CACERES" : RegistroEntradasFUNDACIONToolStripMenuItem.Visible = True
                RegistroSalidasFUNDACIONToolStripMenuItem.Visible = True
        End Select

    End Sub
    ''' <summary>
    ''' Runs the caller's SQL as given on the shared connection cn and copies each returned row's
    ''' clientes columns into the form controls. The query must return every column read below; a
    ''' missing column raises, and the Catch reports it. With several rows, each row overwrites the
    ''' controls in turn. Columns that are written in every branch end with the last row's value,
    ''' while optional fields skipped on null keep an earlier row's value.
    ''' </summary>
    Public Sub Mostrarcliente(ByVal vsqlclientes)
        Dim micomando As New SqlCommand
        Dim mitabla As New DataTable
        Dim fila As DataRow

        Try
            ' Showing a client makes the next save an update of that client rather than an insert.
            EsNUEVO = False

            micomando = New SqlCommand(vsqlclientes, cn)
            mitabla.TableName = "Tabla"
            mitabla.Load(micomando.ExecuteReader())
            For Each fila In mitabla.Rows

                ' Fields like this one are written only when the column has a value, so a null
                ' keeps what the control already held; provincia, localidad and cp below are
                ' cleared instead.
                If Not IsDBNull(fila("ccliente")) Then
                    txtdatos1.Text = Trim(fila("ccliente"))
                End If

                If Not IsDBNull(fila("dni")) Then
                    mcifcliente.Text = Trim(fila("dni"))
                End If

                If Not IsDBNull(fila("nombre")) Then
                    txtdatos2.Text = Trim(fila("nombre"))
                End If

                If Not IsDBNull(fila("direccion")) Then
                    txtdatos4.Text = Trim(fila("direccion"))
                End If

                If Not IsDBNull(fila("movil")) Then
                    txtdatos9.Text = Trim(fila("movil"))
                End If

                If Not IsDBNull(fila("provincia")) Then
                    CboProvincia.Text = Trim(fila("provincia"))
                Else
                    CboProvincia.Text = ""
                End If

                If Not IsDBNull(fila("localidad")) Then
                    ' localidad is copied without Trim, unlike the other columns.
                    cbomunicipio.Text = fila("localidad")
                Else
                    cbomunicipio.Text = ""
                End If

                If Not IsDBNull(fila("cp")) Then
                    cbocp.Text = Trim(fila("cp"))
                Else
                    cbocp.Text = ""
                End If


                If Not IsDBNull(fila("paginaweb")) Then
                    txtweb.Text = Trim(fila("paginaweb"))
                End If
                If Not IsDBNull(fila("e-mail")) Then
                    txtemail.Text = Trim(fila("e-mail"))
                End If

                If Not IsDBNull(fila("cuentacontabledeudor")) Then
                    txtdatos8.Text = Trim(fila("cuentacontabledeudor"))
                Else
                    ' A null account is shown as a fixed default code, so a later save writes that
                    ' default into the row.
                    txtdatos8.Text = "4300000001"
                End If

                If Not IsDBNull(fila("cuentacontableAcreedor")) Then
                    CuentaContableAcreedor.Text = Trim(fila("cuentacontableAcreedor"))
                Else
                    CuentaContableAcreedor.Text = "4180000064"
                End If


                If Not IsDBNull(fila("cccargos")) Then
                    txtdatos10.Text = Trim(fila("cccargos"))
                End If

                ' A false value leaves the checkbox as it was; only true checks it. Checking one
                ' box fires the CheckedChanged handlers below, which clear the other box.
                If CBool(fila("esprofesor")) = True Then
                    chkprofesor.Checked = True
                End If
                If CBool(fila("esalumno")) = True Then
                    chkalumno.Checked = True
                End If

                If Not IsDBNull(fila("filtro")) Then
                    filtro.Text = Trim(fila("filtro"))
                End If


                If Not IsDBNull(fila("Nombre_Representante")) Then
                    txtRepNombre.Text = Trim(fila("Nombre_Representante"))
                End If
                If Not IsDBNull(fila("cif_Representante")) Then
                    txtRepDNI.Text = Trim(fila("cif_Representante"))
                End If
                If Not IsDBNull(fila("observaciones")) Then
                    observaciones.Text = Trim(fila("observaciones"))
                End If
            Next
        Catch ex As Exception
            ' Any failure stops the loop and is shown only on the label; controls filled before
            ' the error keep their new values.
            label.Text = "Incidencia-3 " & ex.Message
            label.Visible = True
        End Try
        micomando = Nothing
        mitabla = Nothing
    End Sub

    
    Private Sub salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    Private Sub eliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Eliminarcliente()
    End Sub
    ''' <summary>
    ''' Asks for confirmation, then deletes the client whose code is in txtdatos1. The form closes
    ''' only when at least one row was removed; otherwise it stays open with a message.
    ''' </summary>
    Private Sub Eliminarcliente()
        Dim MSG As String
        Dim RES As Long

        Me.Cursor = Cursors.WaitCursor
        MSG = MsgBox("¿Quiere borrar realmente?", MsgBoxStyle.YesNo)
        If MSG = vbYes Then
            ' The code goes in as a parameter, so its text is never spliced into the statement.
            Dim CMD As New SqlCommand("Delete from clientes where ccliente=@ccliente", cn)
            CMD.Parameters.AddWithValue("@ccliente", txtdatos1.Text)
            Try
                RES = CMD.ExecuteNonQuery
            Catch ex As Exception
                ' -2 marks a failed command, so the branch below reports it the same way as a
                ' delete that matched no rows (RES = 0).
                RES = -2
                AlmacenarERROR("Incidencia-8", CMD.CommandText & " error " & ex.Message, "fclientes.Eliminarcliente")
            End Try
            If RES > 0 Then
                Me.Close()
            Else
                Me.label.Text = "¡¡¡ NO SE ELIMINÓ EL REGISTRO ACTUAL !!!"
                label.Visible = True
            End If
        End If
        ' The cursor is restored both after a delete and after the user answers No.
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub nuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Nuevocliente()

    End Sub
    ''' <summary>
    ''' Opens the client search form through Abrir_Form_Busquedas_Clientes and closes this form,
    ''' discarding any unsaved edits.
    ''' </summary>
    Public Sub Nuevocliente()
        Abrir_Form_Busquedas_Clientes()
        Me.Close()
    End Sub
    Private Sub guardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Almacenar()
    End Sub
    ''' <summary>
    ''' Validates the required fields and the IBAN first. It then loads an empty clientes schema for
    ''' a new client, or the current row for an edit, into a DataSet. Every control is copied into
    ''' that row, which is written back through SqlCommandBuilder-generated INSERT or UPDATE
    ''' commands. On success it reloads the saved client through Mostrarcliente, which also resets
    ''' EsNUEVO.
    ''' </summary>
    Private Sub Almacenar()
        Dim MiComando As New SqlDataAdapter
        Dim MiDataSet As New DataSet
        Dim RES As String
        Dim Cuenta As Long
        Dim okN As Boolean = True               'Variable OUT de Control de errores en la forma

        label.Visible = False

        'MENSAJES DE CONTROL DE LA FORMA.
        If CuentaContableAcreedor.Text = "" Then
            okN = False
            label.Text = "Falta: Cuenta Contable Acreedor"
            label.Visible = True
        End If
        If txtdatos8.Text = "" Then
            okN = False
            label.Text = "Falta: Cuenta Contable Deudor"
            label.Visible = True
        End If
        If cbocp.Text = "" Then
            okN = False
            label.Text = "Falta: C.P."
            label.Visible = True
        End If
        If cbomunicipio.Text = "" Then
            okN = False
            label.Text = "Falta: Municipio"
            label.Visible = True
        End If
        If CboProvincia.Text = "" Then
            okN = False
            label.Text = "Falta: Provincia"
            label.Visible = True
        End If
        If txtdatos4.Text = "" Then
            okN = False
            label.Text = "Falta: Dirección"
            label.Visible = True
        End If
        If txtdatos2.Text = "" Then
            okN = False
            label.Text = "Falta: Nombre"
            label.Visible = True
        End If
        If mcifcliente.Text = "" Then
            okN = False
            label.Text = "Falta: Cif"
            label.Visible = True
        End If

        ' The IBAN check runs even when required fields are missing. If it fails, it leaves the
        ' sub at once, replacing any "Falta" message with the reason returned by ComprobarIBAN.
        If txtdatos10.Text <> "" Then    'Validamos el Iban
            RES = ComprobarIBAN(txtdatos10.Text)
            If RES <> "OK" Then
                label.Text = "¡¡¡CCC!!! " & RES
                label.Visible = True
                Beep()
                Exit Sub
            End If
        End If

        If okN = True Then    'Si no falta nada 
            Try
                If EsNUEVO = True Then
                    ' A condition that never holds returns no rows but still gives the adapter the
                    ' clientes schema, which the command builder needs to produce the INSERT.
                    RES = "SELECT * FROM clienteS where 1=0"

                    ' A new client gets the highest existing code plus one; with a maximum of 57
                    ' the new row gets 58.
                    Cuenta = LanzarSQL_Long("Select Max(ccliente) from clientes", "cn") + 1
                Else
                    RES = "SELECT * FROM clienteS where ccliente=@ccliente"

                End If

                MiComando = New SqlDataAdapter(RES, cn)
                ' The parameter is added in both branches; the new-client query simply doesn't
                ' reference it.
                MiComando.SelectCommand.Parameters.AddWithValue("@ccliente", txtdatos1.Text)
                MiComando.Fill(MiDataSet, "TABLA")

                Dim micommandbuilder As SqlCommandBuilder
                micommandbuilder = New SqlCommandBuilder(MiComando)

                ' The builder derives the INSERT and UPDATE from the SELECT. GetUpdateCommand
                ' needs the selected columns to include a primary key or unique column; otherwise
                ' it throws and the Catch reports the save as failed.
                MiComando.InsertCommand = micommandbuilder.GetInsertCommand
                MiComando.UpdateCommand = micommandbuilder.GetUpdateCommand

                Dim FilaActual As DataRow

                If EsNUEVO = True Then
                    FilaActual = MiDataSet.Tables("TABLA").Rows.Add()
                    FilaActual.Item("ccliente") = Cuenta
                Else
                    ' An edit expects the SELECT to have found the client; with no matching row,
                    ' Rows(0) throws and the save is reported as failed.
                    FilaActual = MiDataSet.Tables("TABLA").Rows(0)
                End If

                ' A typed code replaces the generated one, both in the row and in Cuenta, which is
                ' used for the reload. Cuenta is a Long, so a non-numeric code throws here and
                ' ends in the Catch.
                If txtdatos1.Text <> "" Then         'Campo no obligatorio
                    FilaActual.Item("ccliente") = Trim(txtdatos1.Text)
                    Cuenta = Trim(txtdatos1.Text)   'Para Actualizar
                End If

                ' Text is trimmed before storing, and an empty control writes DBNull rather than
                ' an empty string; the same pattern repeats for each column below.
                If txtdatos2.Text <> "" Then
                    FilaActual.Item("nombre") = Trim(txtdatos2.Text)
                Else
                    FilaActual.Item("nombre") = DBNull.Value
                End If

                If txtdatos4.Text <> "" Then
                    FilaActual.Item("direccion") = Trim(txtdatos4.Text)
                Else
                    FilaActual.Item("direccion") = DBNull.Value
                End If
                If txtdatos9.Text <> "" Then   'Campo no obligatorio
                    FilaActual.Item("movil") = Trim(txtdatos9.Text)
                Else
                    FilaActual.Item("movil") = DBNull.Value
                End If
                If cbocp.Text <> "" Then
                    FilaActual.Item("cp") = Trim(cbocp.Text)
                Else
                    FilaActual.Item("cp") = DBNull.Value
                End If
                If mcifcliente.Text <> "" Then
                    ' The CIF is stored in upper case whatever case was typed.
                    FilaActual.Item("dni") = UCase(Trim(mcifcliente.Text))
                Else
                    FilaActual.Item("dni") = DBNull.Value
                End If
                If cbomunicipio.Text <> "" Then
                    FilaActual.Item("localidad") = Trim(cbomunicipio.Text)
                Else
                    FilaActual.Item("localidad") = DBNull.Value
                End If

                If CboProvincia.Text <> "" Then
                    FilaActual.Item("provincia") = Trim(CboProvincia.Text)
                Else
                    FilaActual.Item("provincia") = DBNull.Value
                End If

                If txtweb.Text <> "" Then           'Campo NO Obligatorio
                    FilaActual.Item("paginaweb") = Trim(txtweb.Text)
                Else
                    FilaActual.Item("paginaweb") = DBNull.Value
                End If
                If txtemail.Text <> "" Then         'Campo NO Obligatorio
                    FilaActual.Item("e-mail") = Trim(txtemail.Text)
                Else
                    FilaActual.Item("e-mail") = DBNull.Value
                End If
                If txtdatos8.Text <> "" Then
                    FilaActual.Item("cuentacontabledeudor") = Trim(txtdatos8.Text)
                Else
                    FilaActual.Item("cuentacontabledeudor") = DBNull.Value
                End If

                If CuentaContableAcreedor.Text <> "" Then
                    FilaActual.Item("cuentacontableAcreedor") = Trim(CuentaContableAcreedor.Text)
                Else
                    FilaActual.Item("cuentacontableAcreedor") = DBNull.Value
                End If

                ' One account box feeds two columns: cccargos and ccabonos always receive the same
                ' value.
                If txtdatos10.Text <> "" Then
                    FilaActual.Item("cccargos") = Trim(txtdatos10.Text)
                    FilaActual.Item("ccabonos") = Trim(txtdatos10.Text)
                Else
                    FilaActual.Item("cccargos") = DBNull.Value
                    FilaActual.Item("ccabonos") = DBNull.Value
                End If
                If chkprofesor.Checked = True Then
                    FilaActual.Item("esprofesor") = True
                Else
                    FilaActual.Item("esprofesor") = False
                End If
                If chkalumno.Checked = True Then
                    FilaActual.Item("esalumno") = True
                Else
                    FilaActual.Item("esalumno") = False
                End If
                If filtro.Text <> "" Then
                    FilaActual.Item("filtro") = Trim(filtro.Text)
                Else
                    FilaActual.Item("filtro") = DBNull.Value
                End If

                If txtRepNombre.Text <> "" Then
                    FilaActual.Item("Nombre_Representante") = Trim(txtRepNombre.Text)
                Else
                    FilaActual.Item("Nombre_Representante") = DBNull.Value
                End If
                If txtRepDNI.Text <> "" Then
                    FilaActual.Item("cif_Representante") = Trim(txtRepDNI.Text)
                Else
                    FilaActual.Item("cif_Representante") = DBNull.Value
                End If

                If observaciones.Text <> "" Then
                    FilaActual.Item("observaciones") = Trim(observaciones.Text)
                Else
                    FilaActual.Item("observaciones") = DBNull.Value
                End If

                ' Update sends the single row to the database, as an INSERT when it was added or
                ' an UPDATE when it was modified.
                MiComando.Update(MiDataSet, "TABLA")
                label.Text = "Guardado Correctamente"
                label.Visible = True
                ' Reloading shows the stored values, such as the upper-case dni, and sets EsNUEVO
                ' to False, so a second save updates the row instead of inserting it again. A new
                ' client saved as 58 reloads with WHERE ccliente=58.
                Mostrarcliente("Select * from clientes WHERE ccliente=" & Cuenta)
            Catch ey As Exception
                label.Text = "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!"
                label.Visible = True
                ' Besides the label, the failure and the exception message are passed to
                ' AlmacenarERROR.
                AlmacenarERROR("Incidencia-157", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ey.Message, "fclientes.Almacenar", False)
            End Try
        End If
        ' The IBAN Exit Sub above returns before reaching this reset.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub NuevoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripMenuItem.Click
        Nuevocliente()
    End Sub
    Private Sub GuardarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripMenuItem.Click
        Almacenar()
    End Sub
    Private Sub EliminarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EliminarToolStripMenuItem.Click
        Eliminarcliente()

    End Sub
    Private Sub SalirToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalirToolStripMenuItem2.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Fills the municipality list for the chosen province before the dropdown opens. The query
    ''' runs only when the province differs from the last fill; otherwise the list is kept and RES
    ''' stays True.
    ''' </summary>
    Private Sub cbomunicipio_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cbomunicipio.MouseDown
        Dim RES As Boolean = True
        'Selección de Municipio
        If CboProvincia.Text <> "" Then
            If ProvinciaenCombo <> CboProvincia.Text Then   'Esto es para optimizar los accesos a la BBDD
                ' Doubling single quotes keeps a province name containing an apostrophe inside the
                ' SQL string literal.
                RES = funcionesGenerales.RellenarCombo("Select Poblacion from PUEBLOS WHERE Provincia='" & Replace(CboProvincia.Text, "'", "''") & "' group by Poblacion  order by Poblacion", Me.cbomunicipio, "cn")
            End If
            ' The province is remembered even when the fill returned False, so another click with
            ' the same province does not retry the query.
            ProvinciaenCombo = CboProvincia.Text
        Else
            RES = False
        End If
        If RES = False Then
            label.Text = "Debe indicar primero una Provincia"
            label.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Same chain one level down: fills postcodes for the chosen municipality, cached through
    ''' MunicipioenCombo. The query filters on poblacion alone, without the province.
    ''' </summary>
    Private Sub cbocp_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cbocp.MouseDown
        Dim RES As Boolean = True
        If cbomunicipio.Text <> "" Then
            If MunicipioenCombo <> cbomunicipio.Text Then
                RES = funcionesGenerales.RellenarCombo("Select CP from PUEBLOS WHERE poblacion='" & Replace(cbomunicipio.Text, "'", "''") & "' group by cp  order by cp", Me.cbocp, "cn")
            End If
            MunicipioenCombo = cbomunicipio.Text
        Else
            RES = False
        End If
        If RES = False Then
            label.Text = "Debe indicar primero una Población"
            label.Visible = True
        End If
    End Sub
    Private Sub BuscarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BuscarToolStripMenuItem.Click
    End Sub
    Private Sub buscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        funcionesGenerales.Abrir_Form_Busquedas_Clientes()
    End Sub
    Private Sub SalirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub Label14_Click(sender As System.Object, e As System.EventArgs) Handles Label14.Click

    End Sub
    Private Sub NuevoToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs)
        Nuevocliente()
    End Sub

    Private Sub EliminarToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs)
        Eliminarcliente()
    End Sub

    ''' <summary>
    ''' BuscarToolStripMenuItem.Click is also wired to the empty BuscarToolStripMenuItem_Click
    ''' above; both run, and only this one opens the search form.
    ''' </summary>
    Private Sub BuscarToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles BuscarToolStripMenuItem.Click
        funcionesGenerales.Abrir_Form_Busquedas_Clientes()
    End Sub
    Private Sub GuardarToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs)
        Almacenar()
    End Sub

    ''' <summary>
    ''' Together with the handler below, this keeps profesor and alumno exclusive: checking one
    ''' clears the other, while unchecking does nothing, so both may be off.
    ''' </summary>
    Private Sub chkprofesor_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkprofesor.CheckedChanged
        If chkprofesor.Checked = True Then
            chkalumno.Checked = False
        End If
    End Sub

    Private Sub chkalumno_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkalumno.CheckedChanged
        If chkalumno.Checked = True Then
            chkprofesor.Checked = False
        End If
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Nuevocliente()
    End Sub

    Private Sub btn_guardar_Click(sender As System.Object, e As System.EventArgs) Handles btn_guardar.Click
        Almacenar()
    End Sub

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        funcionesGenerales.Abrir_Form_Busquedas_Clientes()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Eliminarcliente()
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

   
    ''' <summary>
    ''' Opens the general register in "Entrada" mode, passing a WHERE clause that limits it to
    ''' RECCliente equal to the current client code. Bloqueo_Busqueda is set before Show, and the
    ''' Otros caption and value are filled after the form is visible.
    ''' </summary>
    Private Sub RegistroEntradasCOAATToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RegistroEntradasCOAATToolStripMenuItem.Click

        Dim SQL As String

        SQL = " WHERE RECCliente='" & Replace(txtdatos1.Text, "'", "''") & "'"
        Dim FRM As frm_registros_generales = New frm_registros_generales("Entrada", SQL)
        FRM.TB_ccliente.Text = txtdatos1.Text
        FRM.Bloqueo_Busqueda = True
        FRM.Show()
        FRM.Otros.Text = "Codigo Cliente"
        FRM.TB_Otros.Text = txtdatos1.Text

    End Sub

    Private Sub RegistroSalidasCOAATToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RegistroSalidasCOAATToolStripMenuItem.Click
        Dim SQL As String

        ' Exit registers filter on RSCCliente instead of RECCliente.
        SQL = " WHERE RSCCliente='" & Replace(txtdatos1.Text, "'", "''") & "'"
        Dim FRM As frm_registros_generales = New frm_registros_generales("Salida", SQL)
        FRM.TB_ccliente.Text = txtdatos1.Text
        FRM.Bloqueo_Busqueda = True
        FRM.Show()
        FRM.Otros.Text = "Codigo Cliente"
        FRM.TB_Otros.Text = txtdatos1.Text
    End Sub

    Private Sub RegistroEntradasAGENCIAToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RegistroEntradasAGENCIAToolStripMenuItem.Click
        Dim SQL As String

        SQL = " WHERE RECCliente='" & Replace(txtdatos1.Text, "'", "''") & "'"
        Dim FRM As frm_registros_generales = New frm_registros_generales("Entrada Agencia", SQL)
        FRM.TB_ccliente.Text = txtdatos1.Text
        FRM.Bloqueo_Busqueda = True
        FRM.Show()
        FRM.Otros.Text = "Codigo Cliente"
        FRM.TB_Otros.Text = txtdatos1.Text
    End Sub

    ''' <summary>
    ''' This handler sets only the client code on the register form, leaving Bloqueo_Busqueda and
    ''' the Otros fields at the values frm_registros_generales gives them.
    ''' </summary>
    Private Sub RegistroSalidasAGENCIAToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RegistroSalidasAGENCIAToolStripMenuItem.Click
        Dim SQL As String

        SQL = " WHERE RSCCliente='" & Replace(txtdatos1.Text, "'", "''") & "'"
        Dim FRM As frm_registros_generales = New frm_registros_generales("Salida Agencia", SQL)
        FRM.TB_ccliente.Text = txtdatos1.Text
        FRM.Show()
    End Sub


    ''' <summary>
    ''' When focus leaves the IBAN box, the text is uppercased and validated. A failure turns the
    ''' box red and shows the reason; success restores white and hides the label. An empty box keeps
    ''' its current colour and label.
    ''' </summary>
    Private Sub txtdatos10_Leave(sender As System.Object, e As System.EventArgs) Handles txtdatos10.Leave
        Dim RES As String
        txtdatos10.Text = UCase(txtdatos10.Text)

        If txtdatos10.Text <> "" Then    'Validamos el Iban
            RES = ComprobarIBAN(txtdatos10.Text)
            If RES <> "OK" Then
                label.Text = "¡¡¡ CCC !!! " & RES
                label.Visible = True
                Beep()
                txtdatos10.BackColor = Color.Red
            Else
                txtdatos10.BackColor = Color.White
                label.Text = ""
                label.Visible = False
            End If
        End If
    End Sub

    Private Sub txtdatos10_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtdatos10.TextChanged

    End Sub

    Private Sub RegistroEntradasFUNDACIONToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RegistroEntradasFUNDACIONToolStripMenuItem.Click

        ' Both Fundacion registers, entries and exits, filter on the same RCCliente column.
        Dim FRM As frm_registros_generales = New frm_registros_generales("Entrada Fundacion", " WHERE RCCliente='" & Replace(txtdatos1.Text, "'", "''") & "'")
        FRM.TB_ccliente.Text = txtdatos1.Text
        FRM.Bloqueo_Busqueda = True
        FRM.Show()
        FRM.Otros.Text = "Codigo Cliente"
        FRM.TB_Otros.Text = txtdatos1.Text
    End Sub

    Private Sub RegistroSalidasFUNDACIONToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RegistroSalidasFUNDACIONToolStripMenuItem.Click
        Dim FRM As frm_registros_generales = New frm_registros_generales("Salida Fundacion", " WHERE RCCliente='" & Replace(txtdatos1.Text, "'", "''") & "'")
        FRM.TB_ccliente.Text = txtdatos1.Text
        FRM.Bloqueo_Busqueda = True
        FRM.Show()
        FRM.Otros.Text = "Codigo Cliente"
        FRM.TB_Otros.Text = txtdatos1.Text
    End Sub
End Class

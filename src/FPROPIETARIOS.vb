Imports System.Data.SqlClient
''' <summary>
''' Edits one row of the PROPIETARIOS table. It loads the row into text boxes and three linked
''' combos (province, municipality, postal code), saves it back through a data adapter, deletes it,
''' or hands its code to the form that opened it. Every query runs on the shared connection cn.
''' </summary>
Public Class fpropietarios
    Dim resultIndex As Integer = -1
    ''' <summary>
    ''' Picks the save path in Almacenar: True inserts a new row with a generated code, False
    ''' updates the row whose code is in TColegiado0. MostrarPropietario resets it to False, so
    ''' after a successful insert the next save becomes an update.
    ''' </summary>
    Public EsNUEVO As Boolean = False
    ''' <summary>
    ''' Last province used to fill the municipality list. cbomunicipio_MouseDown re-queries only
    ''' when the province text differs from it. While it is Nothing, VB compares it as an empty
    ''' string, so the first click after any chosen province always refills.
    ''' </summary>
    Public ProvinciaenCombo As String
    ''' <summary>
    ''' Last municipality used to fill the postal code list. It works the same way as
    ''' ProvinciaenCombo, for cbocp.
    ''' </summary>
    Public MunicipioenCombo As String
    Public FormContratos As fCONTRATOS
    Public FormC_Liquidaciones As C_LIQUIDACIONES
    ''' <summary>
    ''' Caller tag read by Button2_Click to decide which form receives the selected code. The
    ''' default "Nadie" matches none of its cases, so the button just closes this form.
    ''' </summary>
    Public QuienMeLlamo As String = "Nadie"

    Private Sub fpropietarios_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Double buffering with user painting reduces flicker when the many controls redraw.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        label.Visible = False

        ' Grouping by Provincia gives one entry per province, which forms the top of the province
        ' → municipality → postal code chain.
        FuncionesGenerales.RellenarCombo("Select Provincia from PUEBLOS group by Provincia order by provincia", Me.CboProvincia, "cn")

    End Sub

    'MOSTRAR EL PROPIETARIO
    Public Sub MostrarPropietario(vsqlPropietarios)
        ' vsqlPropietarios is a complete SELECT whose columns must include every name read below.
        ' A missing column throws and is reported in the label as Incidencia-3. Each returned row
        ' overwrites the controls in turn, so only the last row remains visible. A NULL column
        ' leaves that control's previous text unchanged.
        Dim SqlComando As New SqlCommand
        Dim TablaDatos As New DataTable
        Dim MiFila As DataRow
        Try
            ' Any record shown here is treated as existing, so a later save updates it instead of
            ' inserting.
            EsNUEVO = False

            SqlComando = New SqlCommand(vsqlPropietarios, cn)
            TablaDatos.TableName = "Tabla"
            Dim reader As SqlDataReader
            reader = SqlComando.ExecuteReader()
            ' Load copies the whole result into the DataTable, so the loop below works on memory
            ' rather than the open reader.
            TablaDatos.Load(reader)

            For Each MiFila In TablaDatos.Rows
                If IsDBNull(MiFila("codpropietario")) = False Then TColegiado0.Text = Trim(MiFila("codpropietario"))
                If IsDBNull(MiFila("cif")) = False Then Mcifpropietario.Text = Trim(MiFila("cif"))
                If IsDBNull(MiFila("nombre")) = False Then tcolegiado1.Text = Trim(MiFila("nombre"))
                If IsDBNull(MiFila("direccion")) = False Then tcolegiado2.Text = Trim(MiFila("direccion"))
                If IsDBNull(MiFila("telefono")) = False Then tcolegiado3.Text = Trim(MiFila("telefono"))
                If IsDBNull(MiFila("provincia")) = False Then CboProvincia.Text = Trim(MiFila("provincia"))
                ' The municipality list is rebuilt from the province just set, before the
                ' municipality text is assigned. Reversing these steps would fill the list for the
                ' wrong province. Single quotes are doubled so names such as O'Grove stay inside
                ' the SQL literal.
                FuncionesGenerales.RellenarCombo("Select Poblacion from PUEBLOS WHERE Provincia='" & Replace(CboProvincia.Text, "'", "''") & "' group by Poblacion  order by Poblacion", cbomunicipio, "cn")
                If IsDBNull(MiFila("municipio")) = False Then cbomunicipio.Text = Trim(MiFila("municipio"))

                ' The same ordering applies one level down: postal codes are loaded for the
                ' municipality just assigned, then the stored cp is placed in the combo.
                FuncionesGenerales.RellenarCombo("Select CP from PUEBLOS WHERE poblacion='" & Replace(cbomunicipio.Text, "'", "''") & "' group by cp  order by cp", cbocp, "cn")
                If IsDBNull(MiFila("cp")) = False Then cbocp.Text = MiFila("cp")
                If IsDBNull(MiFila("fax")) = False Then tcolegiado4.Text = Trim(MiFila("fax"))
                If IsDBNull(MiFila("email")) = False Then tcolegiado5.Text = Trim(MiFila("email"))
                If IsDBNull(MiFila("Nombre_Representante")) = False Then txtRepNombre.Text = Trim(MiFila("Nombre_Representante"))
                If IsDBNull(MiFila("cif_Representante")) = False Then txtRepDNI.Text = Trim(MiFila("cif_Representante"))

            Next

        Catch ex As Exception
            label.Text = "Incidencia-3 " & ex.Message
            label.Visible = True
        End Try

        SqlComando = Nothing
        TablaDatos = Nothing
    End Sub
    Private Sub salir_Click(sender As System.Object, e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub eliminar_Click(sender As System.Object, e As System.EventArgs)
        EliminarPropietario()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then deletes by the code in TColegiado0. The form closes only when
    ''' LanzarSQL reports at least one affected row. Zero rows, such as for an empty or unknown
    ''' code, keeps the form open with a warning. The wait cursor is restored on every path,
    ''' including the No answer.
    ''' </summary>
    Private Sub EliminarPropietario()
        Me.Cursor = Cursors.WaitCursor
        Dim Respuesta As String
        Dim sql As String
        Dim RegistrosAfectados As Long
        Respuesta = MsgBox("¿Quiere borrar realmente?", MsgBoxStyle.YesNo)
        If Respuesta = MsgBoxResult.Yes Then
            sql = "Delete from Propietarios where codpropietario='" & Replace(Me.TColegiado0.Text, "'", "''") & "'"
            RegistrosAfectados = FuncionesGenerales.LanzarSQL(sql, "cn")
            If RegistrosAfectados > 0 Then
                Me.Close()
            Else
                label.Text = "¡¡¡ NO SE ELIMINÓ EL REGISTRO ACTUAL !!!"
                label.Visible = True
            End If
        End If

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub nuevo_Click(sender As System.Object, e As System.EventArgs)
        Me.NuevoPropietario()
    End Sub
    ''' <summary>
    ''' Starting a new owner goes through the owners search form; this editor closes right after
    ''' opening it.
    ''' </summary>
    Public Sub NuevoPropietario()
        Abrir_Form_Busquedas_Propietarios()
        Me.Close()
    End Sub

    Private Sub guardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Almacenar()
    End Sub
    ''' <summary>
    ''' Fills a DataSet from a SELECT so that SqlCommandBuilder can derive the INSERT and UPDATE
    ''' statements. It then copies every control into one DataRow and calls Update. Failures of any
    ''' kind, such as a missing row, a non-numeric code or a database rejection, are caught, shown
    ''' in the label and logged through AlmacenarERROR.
    ''' </summary>
    Private Sub Almacenar()
        Dim SqlComando As New SqlDataAdapter
        Dim LeerRegistro As New DataSet
        Dim Sql As String
        Dim Nuevo_nAsiento As Long
        Dim Mifila As DataRow
        Dim ComandoSql As SqlCommandBuilder
        Me.Cursor = Cursors.WaitCursor
        Try
            If EsNUEVO = True Then
                ' For an insert, the SELECT only supplies the schema and adapter; its rows are
                ' never edited.
                Sql = "SELECT * FROM PROPIETARIOS"
                ' The next code is the current maximum plus one. With codes up to 41 the new row
                ' gets 42. The value comes from LanzarSQL_Long.
                Nuevo_nAsiento = FuncionesGenerales.LanzarSQL_Long("Select Max(codPropietario) from Propietarios", "cn") + 1
            Else
                Sql = "SELECT * FROM PROPIETARIOS where codpropietario='" & Replace(Me.TColegiado0.Text, "'", "''") & "'"

            End If

            SqlComando = New SqlClient.SqlDataAdapter(Sql, cn)
            SqlComando.Fill(LeerRegistro, "TABLA")

            ' The builder derives its commands from the SELECT above. The UPDATE needs the table's
            ' key columns to be present in that result.
            ComandoSql = New SqlClient.SqlCommandBuilder(SqlComando)

            SqlComando.InsertCommand = ComandoSql.GetInsertCommand
            SqlComando.UpdateCommand = ComandoSql.GetUpdateCommand
            If EsNUEVO = True Then
                Mifila = LeerRegistro.Tables("TABLA").Rows.Add()
                Mifila("CodPropietario") = Nuevo_nAsiento
            Else
                ' Rows(0) throws when no owner has the given code. The Catch block below reports
                ' this as not saved.
                Mifila = LeerRegistro.Tables("TABLA").Rows(0)
            End If
            'Propietario

            If TColegiado0.Text <> "" Then
                Mifila("codpropietario") = Trim(TColegiado0.Text)
                Nuevo_nAsiento = Trim(TColegiado0.Text)
            End If

            ' Each field follows the same rule: trimmed text when filled, DBNull when empty.
            ' Clearing a box therefore clears the column rather than leaving the old value.
            If tcolegiado1.Text <> "" Then
                Mifila("nombre") = Trim(tcolegiado1.Text)
            Else
                Mifila("nombre") = System.DBNull.Value
            End If
            If tcolegiado2.Text <> "" Then
                Mifila("direccion") = Trim(tcolegiado2.Text)
            Else
                Mifila("direccion") = System.DBNull.Value
            End If
            If tcolegiado3.Text <> "" Then
                Mifila("telefono") = Trim(tcolegiado3.Text)
            Else
                Mifila("telefono") = System.DBNull.Value
            End If
            If cbocp.Text <> "" Then
                Mifila("cp") = Trim(cbocp.Text)
            Else
                Mifila("cp") = System.DBNull.Value
            End If
            If Mcifpropietario.Text <> "" Then
                ' CIF is stored upper-cased, so b12345678 is saved as B12345678.
                Mifila("cif") = UCase(Trim(Mcifpropietario.Text))
            Else
                Mifila("cif") = System.DBNull.Value
            End If

            If cbomunicipio.Text <> "" Then
                Mifila("municipio") = Trim(cbomunicipio.Text)
            Else
                Mifila("municipio") = System.DBNull.Value
            End If

            If CboProvincia.Text <> "" Then
                Mifila("provincia") = Trim(CboProvincia.Text)
            Else
                Mifila("provincia") = System.DBNull.Value
            End If
            If tcolegiado4.Text <> "" Then
                Mifila("fax") = Trim(tcolegiado4.Text)
            Else
                Mifila("fax") = System.DBNull.Value
            End If
            If tcolegiado5.Text <> "" Then
                Mifila("email") = Trim(tcolegiado5.Text)
            Else
                Mifila("email") = System.DBNull.Value
            End If
            If txtRepNombre.Text <> "" Then
                Mifila("Nombre_Representante") = Trim(txtRepNombre.Text)
            Else
                Mifila("Nombre_Representante") = System.DBNull.Value
            End If
            If txtRepDNI.Text <> "" Then
                Mifila("cif_Representante") = Trim(txtRepDNI.Text)
            Else
                Mifila("cif_Representante") = System.DBNull.Value
            End If

            ' Sends the single added or modified row through the generated INSERT or UPDATE.
            SqlComando.Update(LeerRegistro, "TABLA")

            label.Text = "Guardado Correctamente"
            label.Visible = True
            ' Reloading from the database shows the stored values and sets EsNUEVO back to False.
            ' The code is concatenated without quotes because Nuevo_nAsiento is numeric.
            Me.MostrarPropietario("Select * from PROPIETARIOS WHERE codpropietario=" & Nuevo_nAsiento)
        Catch ex As Exception
            label.Text = "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!"
            label.Visible = True
            FuncionesGenerales.AlmacenarERROR("Incidencia-5-2", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ex.Message, "FPROPIETARIOS.Almacenar", False)
        End Try
        Me.Cursor = Cursors.Default
    End Sub


    Private Sub NuevoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles NuevoToolStripMenuItem.Click
        Me.NuevoPropietario()
    End Sub


    Private Sub GuardarToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles GuardarToolStripMenuItem.Click
        Me.Almacenar()
    End Sub


    Private Sub EliminarToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles EliminarToolStripMenuItem.Click
        Me.EliminarPropietario()
    End Sub

    Private Sub SalirToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles SalirToolStripMenuItem2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Refills the municipality list on demand just before the dropdown opens. An empty province
    ''' sets the flag to False and shows the hint; so does a refill for which RellenarCombo returns
    ''' False.
    ''' </summary>
    Private Sub cbomunicipio_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles cbomunicipio.MouseDown
        Dim sin_errores As Boolean = True
        If CboProvincia.Text <> "" Then
            If ProvinciaenCombo <> CboProvincia.Text Then sin_errores = FuncionesGenerales.RellenarCombo("Select Poblacion from PUEBLOS WHERE Provincia='" & Replace(CboProvincia.Text, "'", "''") & "' group by Poblacion  order by Poblacion", cbomunicipio, "cn")
            ProvinciaenCombo = CboProvincia.Text
        Else
            sin_errores = False
        End If
        If sin_errores = False Then
            Me.label.Text = "Debe indicar primero una Provincia"
            Me.label.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Same on-demand refill for postal codes, keyed on the municipality text. An empty
    ''' municipality produces the "Población" hint.
    ''' </summary>
    Private Sub cbocp_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles cbocp.MouseDown
        Dim sin_errores As Boolean = True
        If cbomunicipio.Text <> "" Then
            If MunicipioenCombo <> cbomunicipio.Text Then sin_errores = FuncionesGenerales.RellenarCombo("Select CP from PUEBLOS WHERE poblacion='" & Replace(cbomunicipio.Text, "'", "''") & "' group by cp  order by cp", cbocp, "cn")
            MunicipioenCombo = cbomunicipio.Text
        Else
            sin_errores = False
        End If
        If sin_errores = False Then
            Me.label.Text = "Debe indicar primero una Población"
            Me.label.Visible = True
        End If
    End Sub

    Private Sub BuscarToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BuscarToolStripMenuItem.Click


    End Sub

    Private Sub buscar_Click(sender As System.Object, e As System.EventArgs)
        FuncionesGenerales.Abrir_Form_Busquedas_Propietarios()

    End Sub


    Private Sub SalirToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SalirToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub Label14_Click(sender As System.Object, e As System.EventArgs) Handles Label14.Click

    End Sub

    Private Sub NuevoToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles NuevoToolStripMenuItem2.Click
        Me.NuevoPropietario()
    End Sub

    Private Sub EliminarToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles EliminarToolStripMenuItem1.Click
        Me.EliminarPropietario()
    End Sub

    Private Sub BuscarToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles BuscarToolStripMenuItem1.Click
        FuncionesGenerales.Abrir_Form_Busquedas_Propietarios()
    End Sub

    Private Sub GuardarToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles GuardarToolStripMenuItem2.Click
        Me.Almacenar()
    End Sub


    Private Sub cbo_busqueda0_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub tcolegiado1_TextChanged(sender As System.Object, e As System.EventArgs) Handles tcolegiado1.TextChanged

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs)
        Me.Almacenar()
    End Sub

    Private Sub tcolegiado5_TextChanged(sender As System.Object, e As System.EventArgs) Handles tcolegiado5.TextChanged

    End Sub

    Private Sub btn_guardar_Click(sender As System.Object, e As System.EventArgs) Handles btn_guardar.Click
        Me.Almacenar()
    End Sub

    ''' <summary>
    ''' Returns the current code to the opening form according to QuienMeLlamo: "fcontratos" adds it
    ''' as owner, "fcontratos-clientes" adds it as a contract client, and "fliquidaciones-clientes"
    ''' adds it as a settlement client. The first two use FormContratos and the third uses
    ''' FormC_Liquidaciones, so the matching reference must be set before this button is used.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click

        If QuienMeLlamo = "fcontratos" Then
            FormContratos.AgregarPropietario(TColegiado0.Text)
            Dispose()

        End If
        If QuienMeLlamo = "fcontratos-clientes" Then
            FormContratos.AgregarCliente(TColegiado0.Text)
            Dispose()

        End If
        If QuienMeLlamo = "fliquidaciones-clientes" Then
            FormC_Liquidaciones.AgregarCliente(TColegiado0.Text)
            Dispose()

        End If

        Me.Close()
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Me.NuevoPropietario()
    End Sub

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        FuncionesGenerales.Abrir_Form_Busquedas_Propietarios()
    End Sub

    Private Sub Button1_Click_1(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Me.EliminarPropietario()
    End Sub

    Private Sub BCalcular_Click(sender As System.Object, e As System.EventArgs) Handles BCalcular.Click

    End Sub

    ''' <summary>
    ''' Copies this owner into a new client form. The identifier is checked first as a NIF, then as
    ''' a CIF. If both fail, the user may still continue with OK; Cancel shows the CIF checker's
    ''' message and stops.
    ''' </summary>
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        Dim sin_errores As Boolean = True
        Dim Respuesta As String
        Dim vtipoclienteFiscal As String = ""
        Respuesta = ComprobarNIF(Me.Mcifpropietario.Text)
        If Respuesta <> "OK" Then Respuesta = ComprobarCIF(Me.Mcifpropietario.Text)
        If Respuesta <> "OK" Then
            If MsgBoxResult.Ok <> MsgBox("Formato NIF/CIF incorrecto desea continuar", MsgBoxStyle.OkCancel) Then
                MsgBox(Respuesta, MsgBoxStyle.Exclamation)
                sin_errores = False
            End If
        End If
        If sin_errores = True Then
            ' A client with the same DNI blocks the copy, so one identifier is never entered twice
            ' in clientes. The check uses the text as typed, without trimming or upper-casing.
            Dim rdo As Long = FuncionesGenerales.LanzarSQL_Long("SELECT COUNT(DNI) from clientes WHERE DNI='" & Replace(Me.Mcifpropietario.Text, "'", "''") & "'", "cn")
            If rdo > 0 Then
                MsgBox("El CIF: " & Me.Mcifpropietario.Text & " ya existe en la base de datos de clientes." & vbNewLine & _
                       "No es posible duplicarlo", MsgBoxStyle.Exclamation)
            Else
                Try
                    ' The new client form opens inside FORM_PRINCIPAL with contact fields copied
                    ' across and both ledger accounts taken from FcuentaContableClientes.
                    ' EsNUEVO=True makes that form insert on save. This form is only hidden, so it
                    ' keeps its state.
                    Dim FClientes As New fclientes
                    FClientes.MdiParent = FORM_PRINCIPAL
                    FClientes.mcifcliente.Text = Me.Mcifpropietario.Text
                    FClientes.txtdatos2.Text = Me.tcolegiado1.Text
                    FClientes.txtdatos4.Text = Me.tcolegiado2.Text
                    FClientes.CboProvincia.Text = Me.CboProvincia.Text
                    FClientes.cbomunicipio.Text = Me.cbomunicipio.Text
                    FClientes.cbocp.Text = Me.cbocp.Text
                    FClientes.txtdatos9.Text = Me.tcolegiado3.Text
                    FClientes.txtemail.Text = Me.tcolegiado5.Text
                    FClientes.CuentaContableAcreedor.Text = FuncionesGenerales.FcuentaContableClientes("Acreedor")
                    FClientes.txtdatos8.Text = FuncionesGenerales.FcuentaContableClientes("Deudor")
                    FClientes.EsNUEVO = True
                    FClientes.Show()
                    Me.Visible = False
                Catch ex As Exception
                    FuncionesGenerales.AlmacenarERROR("Incidencia-214", "CLONANDO Propietaro a Cliente " & ex.Message, "FPROPIETARIOS.clon", False)
                    MsgBox("No se puedo crear el cliente, consultar registro de incidencias", MsgBoxStyle.Exclamation)
                End Try
            End If
        End If
    End Sub
End Class

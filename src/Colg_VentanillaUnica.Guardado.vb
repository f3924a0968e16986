' Edits the vu-prefixed fields of one row of the Colegiados table: the row whose ccolegiado equals
' Sub_ccolegiado, reached through the shared connection cn. Almacenar re-reads that row into a
' DataSet, copies each control's value onto it and writes it back with commands built by a
' SqlCommandBuilder; cmdGuardar runs it. cmdImportarDatos goes the other way, filling the contact
' boxes from the general columns of the same row without writing anything, so a save must follow
' for imported values to persist. Sub_ccolegiado must be set before any of these run. A failure in
' either path is shown on label and passed to AlmacenarERROR; cmdRegistroTitulo opens Colg_titulo
' for the same colegiado.
Partial Public Class Colg_VentanillaUnica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when da.Update finishes. Every failure, including a missing row, lands in
    ''' the Catch block and returns False. The row is read fresh on each call, so columns not set
    ''' here keep their stored values.
    ''' </summary>
    Private Function Almacenar() As Boolean
        Dim da As New SqlClient.SqlDataAdapter
        Dim ds As New DataSet
        Dim resultado As Boolean = False
        Dim errorValidacion As String = ""
        Dim SQlCadena As String

        Try
            Cursor = Cursors.WaitCursor
            SQlCadena = "Select * from Colegiados where ccolegiado=@ccolegiado"
            da = New SqlClient.SqlDataAdapter(SQlCadena, cn)
            ' The key travels as a parameter rather than inside the SQL text. Fill opens and
            ' closes cn itself if it is closed.
            da.SelectCommand.Parameters.AddWithValue("@ccolegiado", Sub_ccolegiado)
            da.Fill(ds, "TABLA")

            ' The builder derives the INSERT and UPDATE statements from the SELECT.
            ' GetUpdateCommand throws unless the result carries a primary key or unique column,
            ' which sends the call to the Catch block. Only one existing row changes, so Update
            ' issues a single UPDATE.
            Dim cb As New SqlClient.SqlCommandBuilder(da)
            da.InsertCommand = cb.GetInsertCommand
            da.UpdateCommand = cb.GetUpdateCommand

            Dim dr As DataRow
            ' If no colegiado matches, Rows(0) throws before anything is written, and the failure
            ' message appears.
            dr = ds.Tables("TABLA").Rows(0)
            dr.Item("conActivatie") = conActivatie.Checked
            dr.Item("vuAparejador") = OvuAparejador.Checked
            dr.Item("vuArquitectoTecnico") = OvuArquitectoTecnico.Checked
            dr.Item("vuIngenieroEdificacion") = OvuIngenieroEdificacion.Checked
            dr.Item("vuOtro") = OvuOtro.Checked
            dr.Item("vutitulacion1") = vuTitulacion1.Checked
            dr.Item("vuTitulacion2") = vuTitulacion2.Checked
            dr.Item("vuTitulacion3") = vuTitulacion3.Checked
            dr.Item("vuTitulacion4") = vuTitulacion4.Checked
            dr.Item("vuTitulacion5") = vuTitulacion5.Checked
            dr.Item("vuTitulacion6") = vuTitulacion6.Checked
            dr.Item("vuTitulacion7") = vuTitulacion7.Checked
            dr.Item("vuTitulacion8") = vuTitulacion8.Checked
            dr.Item("vuTitulacion9") = vuTitulacion9.Checked

            dr.Item("vuInformacionComercial") = vuInformacionComercial.Checked
            dr.Item("vuSociedadVolcarDatos") = vuSociedadVolcarDatos.Checked

            ' The test uses the untrimmed text but stores the trimmed one. For example, a box
            ' holding only spaces passes the test and stores an empty string, not DBNull.
            If OvuOtraTitulacion.Text <> "" Then
                dr.Item("vuOtraTitulacion") = Trim(OvuOtraTitulacion.Text)
            Else
                dr.Item("vuOtraTitulacion") = DBNull.Value
            End If
            ' These checks only build the text appended to the failure message box; they do not
            ' stop the save by themselves. An empty date box also sets it, since IsDate of an
            ' empty string is False.
            If Not IsDate(Trim(cfechaFinTitulacion0.Text)) Then errorValidacion = "Fecha erronea"
            If Not IsDate(Trim(cfechaFinTitulacion1.Text)) Then errorValidacion = "Fecha erronea"
            If Not IsDate(Trim(cfechaFinTitulacion2.Text)) Then errorValidacion = "Fecha erronea"
            If Not IsDate(Trim(cfechaFinTitulacion3.Text)) Then errorValidacion = "Fecha erronea"
            If Not IsDate(Trim(vufechaTitulacion1.Text)) Then errorValidacion = "Fecha erronea"
            If Not IsDate(Trim(vufechaTitulacion2.Text)) Then errorValidacion = "Fecha erronea"
            If Not IsDate(Trim(vufechaTitulacion3.Text)) Then errorValidacion = "Fecha erronea"
            If Not IsDate(Trim(vufechaTitulacion4.Text)) Then errorValidacion = "Fecha erronea"
            If Not IsDate(Trim(vufechaTitulacion5.Text)) Then errorValidacion = "Fecha erronea"
            If Not IsDate(Trim(vufechaTitulacion6.Text)) Then errorValidacion = "Fecha erronea"
            If Not IsDate(Trim(vufechaTitulacion7.Text)) Then errorValidacion = "Fecha erronea"
            If Not IsDate(Trim(vufechaTitulacion8.Text)) Then errorValidacion = "Fecha erronea"
            If Not IsDate(Trim(vufechaTitulacion9.Text)) Then errorValidacion = "Fecha erronea"

            ' Date boxes are trimmed before the test, so a blank or spaces-only box becomes
            ' DBNull. Non-empty text is assigned as a string and converted by the column; text
            ' that can't be read as a date throws and ends in the Catch block.
            If Trim(cfechaFinTitulacion0.Text) <> "" Then
                dr.Item("cfechaFinTitulacion0") = Trim(cfechaFinTitulacion0.Text)
            Else
                dr.Item("cfechaFinTitulacion0") = DBNull.Value
            End If
            If Trim(cfechaFinTitulacion1.Text) <> "" Then
                dr.Item("cfechaFinTitulacion1") = Trim(cfechaFinTitulacion1.Text)
            Else
                dr.Item("cfechaFinTitulacion1") = DBNull.Value
            End If
            If Trim(cfechaFinTitulacion2.Text) <> "" Then
                dr.Item("cfechaFinTitulacion2") = Trim(cfechaFinTitulacion2.Text)
            Else
                dr.Item("cfechaFinTitulacion2") = DBNull.Value
            End If
            If Trim(cfechaFinTitulacion3.Text) <> "" Then
                dr.Item("cfechaFinTitulacion3") = Trim(cfechaFinTitulacion3.Text)
            Else
                dr.Item("cfechaFinTitulacion3") = DBNull.Value
            End If


            If Trim(vufechaTitulacion1.Text) <> "" Then
                dr.Item("vufechaTitulacion1") = Trim(vufechaTitulacion1.Text)
            Else
                dr.Item("vufechaTitulacion1") = DBNull.Value
            End If

            If Trim(vufechaTitulacion2.Text) <> "" Then
                dr.Item("vufechaTitulacion2") = Trim(vufechaTitulacion2.Text)
            Else
                dr.Item("vufechaTitulacion2") = DBNull.Value
            End If

            If Trim(vufechaTitulacion3.Text) <> "" Then
                dr.Item("vufechaTitulacion3") = Trim(vufechaTitulacion3.Text)
            Else
                dr.Item("vufechaTitulacion3") = DBNull.Value
            End If

            If Trim(vufechaTitulacion4.Text) <> "" Then
                dr.Item("vufechaTitulacion4") = Trim(vufechaTitulacion4.Text)
            Else
                dr.Item("vufechaTitulacion4") = DBNull.Value
            End If

            If Trim(vufechaTitulacion5.Text) <> "" Then
                dr.Item("vufechaTitulacion5") = Trim(vufechaTitulacion5.Text)
            Else
                dr.Item("vufechaTitulacion5") = DBNull.Value
            End If

            If Trim(vufechaTitulacion6.Text) <> "" Then
                dr.Item("vufechaTitulacion6") = Trim(vufechaTitulacion6.Text)
            Else
                dr.Item("vufechaTitulacion6") = DBNull.Value
            End If

            If Trim(vufechaTitulacion7.Text) <> "" Then
                dr.Item("vufechaTitulacion7") = Trim(vufechaTitulacion7.Text)
            Else
                dr.Item("vufechaTitulacion7") = DBNull.Value
            End If

            If Trim(vufechaTitulacion8.Text) <> "" Then
                dr.Item("vufechaTitulacion8") = Trim(vufechaTitulacion8.Text)
            Else
                dr.Item("vufechaTitulacion8") = DBNull.Value
            End If

            If Trim(vufechaTitulacion9.Text) <> "" Then
                dr.Item("vufechaTitulacion9") = Trim(vufechaTitulacion9.Text)
            Else
                dr.Item("vufechaTitulacion9") = DBNull.Value
            End If

            ' Same rule as vuOtraTitulacion: the untrimmed text decides between value and DBNull,
            ' so "  " stores "".
            If vuNombre.Text <> "" Then dr.Item("vuNombre") = Trim(vuNombre.Text) Else dr.Item("vuNombre") = DBNull.Value
            If vuApellidos.Text <> "" Then dr.Item("vuApellidos") = Trim(vuApellidos.Text) Else dr.Item("vuApellidos") = DBNull.Value
            If vuDomicilio.Text <> "" Then dr.Item("vuDomicilio") = Trim(vuDomicilio.Text) Else dr.Item("vuDomicilio") = DBNull.Value
            If vuPoblacion.Text <> "" Then dr.Item("vuPoblacion") = Trim(vuPoblacion.Text) Else dr.Item("vuPoblacion") = DBNull.Value
            If vuProvincia.Text <> "" Then dr.Item("vuProvincia") = Trim(vuProvincia.Text) Else dr.Item("vuProvincia") = DBNull.Value
            If vuCP.Text <> "" Then dr.Item("vuCP") = Trim(vuCP.Text) Else dr.Item("vuCP") = DBNull.Value
            If vuTelefono1.Text <> "" Then dr.Item("vuTelefono1") = Trim(vuTelefono1.Text) Else dr.Item("vuTelefono1") = DBNull.Value
            If vuTelefono2.Text <> "" Then dr.Item("vuTelefono2") = Trim(vuTelefono2.Text) Else dr.Item("vuTelefono2") = DBNull.Value
            If vuFax.Text <> "" Then dr.Item("vuFax") = Trim(vuFax.Text) Else dr.Item("vuFax") = DBNull.Value
            If vuEmail.Text <> "" Then dr.Item("vuEmail") = Trim(vuEmail.Text) Else dr.Item("vuEmail") = DBNull.Value
            If vuWeb.Text <> "" Then dr.Item("vuWeb") = Trim(vuWeb.Text) Else dr.Item("vuWeb") = DBNull.Value
            If vuFormaJuridica.Text <> "" Then dr.Item("vuFormaJuridica") = Trim(vuFormaJuridica.Text) Else dr.Item("vuFormaJuridica") = DBNull.Value
            If vuNumRegMercantil.Text <> "" Then dr.Item("vuNumRegMercantil") = Trim(vuNumRegMercantil.Text) Else dr.Item("vuNumRegMercantil") = DBNull.Value
            ' vuFechaEscritura is not among the IsDate checks above, so its text is stored as
            ' typed.
            If vuFechaEscritura.Text <> "" Then dr.Item("vuFechaEscritura") = Trim(vuFechaEscritura.Text) Else dr.Item("vuFechaEscritura") = DBNull.Value
            If vuReseniaEscritura.Text <> "" Then dr.Item("vuReseniaEscritura") = Trim(vuReseniaEscritura.Text) Else dr.Item("vuReseniaEscritura") = DBNull.Value
            If vuOrdenProtocolo.Text <> "" Then dr.Item("vuOrdenProtocolo") = Trim(vuOrdenProtocolo.Text) Else dr.Item("vuOrdenProtocolo") = DBNull.Value
            If vuNotarioAutorizante.Text <> "" Then dr.Item("vuNotarioAutorizante") = Trim(vuNotarioAutorizante.Text) Else dr.Item("vuNotarioAutorizante") = DBNull.Value
            If vuDuracionSociedad.Text <> "" Then dr.Item("vuDuracionSociedad") = Trim(vuDuracionSociedad.Text) Else dr.Item("vuDuracionSociedad") = DBNull.Value
            If vuActividad.Text <> "" Then dr.Item("vuActividad") = Trim(vuActividad.Text) Else dr.Item("vuActividad") = DBNull.Value
            If vuAdministrador1.Text <> "" Then dr.Item("vuAdministrador1") = Trim(vuAdministrador1.Text) Else dr.Item("vuAdministrador1") = DBNull.Value
            If vuAdministrador1DNI.Text <> "" Then dr.Item("vuAdministrador1DNI") = Trim(vuAdministrador1DNI.Text) Else dr.Item("vuAdministrador1DNI") = DBNull.Value
            If vuAdministrador2.Text <> "" Then dr.Item("vuAdministrador2") = Trim(vuAdministrador2.Text) Else dr.Item("vuAdministrador2") = DBNull.Value
            If vuAdministrador2DNI.Text <> "" Then dr.Item("vuAdministrador2DNI") = Trim(vuAdministrador2DNI.Text) Else dr.Item("vuAdministrador2DNI") = DBNull.Value

            dr.Item("vucddatos_Telefono") = vucddatos_Telefono.Checked
            dr.Item("vucddatos_Movil") = vucddatos_Movil.Checked
            dr.Item("vucddatos_Fax") = vucddatos_Fax.Checked
            dr.Item("vucddatos_Email") = vucddatos_Email.Checked
            dr.Item("vucddatos_url") = vucddatos_url.Checked

            ' Combo boxes use their displayed Text, so a value typed by hand is stored even if it
            ' is not in the list.
            If cmbEscuela01.Text <> "" Then dr.Item("Escuela01") = Trim(cmbEscuela01.Text) Else dr.Item("Escuela01") = DBNull.Value
            If cmbEscuela02.Text <> "" Then dr.Item("Escuela02") = Trim(cmbEscuela02.Text) Else dr.Item("Escuela02") = DBNull.Value
            If cmbEscuela03.Text <> "" Then dr.Item("Escuela03") = Trim(cmbEscuela03.Text) Else dr.Item("Escuela03") = DBNull.Value
            If cmbEscuela04.Text <> "" Then dr.Item("Escuela04") = Trim(cmbEscuela04.Text) Else dr.Item("Escuela04") = DBNull.Value
            If cmbEscuela05.Text <> "" Then dr.Item("Escuela05") = Trim(cmbEscuela05.Text) Else dr.Item("Escuela05") = DBNull.Value
            If cmbEscuela06.Text <> "" Then dr.Item("Escuela06") = Trim(cmbEscuela06.Text) Else dr.Item("Escuela06") = DBNull.Value
            If cmbEscuela07.Text <> "" Then dr.Item("Escuela07") = Trim(cmbEscuela07.Text) Else dr.Item("Escuela07") = DBNull.Value
            If cmbEscuela08.Text <> "" Then dr.Item("Escuela08") = Trim(cmbEscuela08.Text) Else dr.Item("Escuela08") = DBNull.Value

            ' Unlike the other dates, invalid text here becomes DBNull without any error. For
            ' example, "abc" stores DBNull, while a readable date stores the text as entered.
            If IsDate(Fecha_Alta_Activatie.Text) Then dr.Item("Fecha_Alta_Activatie") = Fecha_Alta_Activatie.Text Else dr.Item("Fecha_Alta_Activatie") = DBNull.Value

            ' Any non-numeric entry, including an empty box, falls back to 1. For example, "abc"
            ' stores 1, while "3" stores "3" and the column converts it.
            If IsNumeric(wsactualizar.Text) Then
                dr.Item("wsActualizar") = wsactualizar.Text
            Else
                dr.Item("wsActualizar") = 1
            End If
            ' Both audit columns are overwritten on every save, using the local clock and the user
            ' name held in G_Usuario_Nombre.
            dr.Item("fechamodificacion") = Date.Now
            dr.Item("cAgente") = "Modificado por " & G_Usuario_Nombre
            ' Sub_Modificacion, the Guardar button and the success label change only after this
            ' write succeeds; an exception skips all of them.
            da.Update(ds, "TABLA")
            Sub_Modificacion = False

            cmdGuardar.Enabled = False
            label.Text = "Guardado Correctamente"
            label.Visible = True
            resultado = True

        Catch ex As Exception
            label.Text = "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!"
            ' errorValidacion is appended so that a date problem found above appears beside the
            ' failure. It is empty when every checked date box parsed.
            MsgBox("¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & vbCrLf & errorValidacion, MsgBoxStyle.Critical)
            label.Visible = True
            resultado = False
            AlmacenarERROR("Incidencia-29", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ex.Message, "colg_VentanillaUnica.Almacenar", False)
        End Try

        ' Assigning to the function name sets the return value. Execution then continues to the
        ' cursor reset, which runs for both outcomes because the Catch absorbs the exception.
        Almacenar = resultado

        Cursor = Cursors.Default
    End Function

    Private Sub cmdSalir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub
    Private Sub cmdGuardar_Click(sender As Object, e As EventArgs) Handles cmdGuardar.Click
        ' The Boolean result is ignored; the user's feedback comes from label and the message box
        ' inside Almacenar.
        Almacenar()
    End Sub

    ''' <summary>
    ''' After confirmation, copies general contact columns of the same Colegiados row into the vu
    ''' boxes. Nothing is written to the database here.
    ''' </summary>
    Private Sub cmdImportarDatos(sender As Object, e As EventArgs) Handles cmdImportar.Click

        Dim SQLcadena As String = "Select * from colegiados where ccolegiado=@ccolegiado"
        Dim dt As New DataTable
        ' Nothing is read or changed unless the user answers OK.
        If MsgBoxResult.Ok = MsgBox("Se actualizarán los datos de la ficha actual." & vbCrLf & "¿Desea continuar?", MsgBoxStyle.OkCancel) Then
            Try
                dt.TableName = "TablaLectura"
                Dim dac As New SqlClient.SqlCommand(SQLcadena, cn)
                dac.Parameters.AddWithValue("@ccolegiado", Sub_ccolegiado)
                ' Unlike Fill, ExecuteReader needs cn to be open already; if it is closed, it
                ' throws and the Catch shows the message.
                dt.Load(dac.ExecuteReader)
                ' With no matching row the form is left unchanged; if several rows matched, the
                ' last one's values would remain.
                For Each dr As DataRow In dt.Rows
                    ' The name boxes are cleared first, so they end empty when Nombre is null. The
                    ' other boxes keep their old text when their column is null.
                    vuNombre.Text = ""
                    vuApellidos.Text = ""
                    If Not IsDBNull(dr.Item("Sociedad")) Then
                        ' When Sociedad is true, the whole Nombre goes to vuNombre and vuApellidos
                        ' stays empty. Otherwise, or if that left vuNombre empty, Nombre is passed
                        ' to SacarNombre and SacarApellidos.
                        If CBool(dr.Item("Sociedad")) = True AndAlso Not IsDBNull(dr.Item("Nombre")) Then
                            vuNombre.Text = dr.Item("Nombre")
                        End If
                    End If
                    If vuNombre.Text = "" Then
                        If Not IsDBNull(dr.Item("Nombre")) Then
                            vuNombre.Text = SacarNombre(dr.Item("Nombre"))
                            vuApellidos.Text = SacarApellidos(dr.Item("Nombre"))
                        End If
                    End If
                    If Not IsDBNull(dr.Item("direccion")) Then vuDomicilio.Text = dr.Item("direccion")
                    If Not IsDBNull(dr.Item("Poblacion")) Then vuPoblacion.Text = dr.Item("Poblacion")
                    If Not IsDBNull(dr.Item("Provincia")) Then vuProvincia.Text = dr.Item("Provincia")
                    If Not IsDBNull(dr.Item("CP")) Then vuCP.Text = dr.Item("CP")
                    ' The source columns are named differently from the boxes: oficina feeds
                    ' vuTelefono1 and movil feeds vuTelefono2.
                    If Not IsDBNull(dr.Item("oficina")) Then vuTelefono1.Text = dr.Item("oficina")
                    If Not IsDBNull(dr.Item("movil")) Then vuTelefono2.Text = dr.Item("movil")
                    If Not IsDBNull(dr.Item("Fax")) Then vuFax.Text = dr.Item("Fax")
                    If Not IsDBNull(dr.Item("E-mail")) Then vuEmail.Text = dr.Item("E-mail")
                    If Not IsDBNull(dr.Item("paginaweb")) Then vuWeb.Text = dr.Item("paginaweb")
                Next
                dt = Nothing
                dac = Nothing
            Catch ex As Exception
                label.Text = ex.Message
                label.Visible = True
                ' Errors here are logged under their own incidence code. Boxes filled before the
                ' failing column keep their new text.
                AlmacenarERROR("Incidencia-30", ex.Message, "Colg_VentanillaUnica - MostrarColegiado", False)
            End Try
        End If


    End Sub

    Private Sub cmdRegistroTitulo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegistroTitulo.Click
        ' Mostrar is called before ShowDialog so the dialog opens on the same colegiado. Dispose
        ' is needed because a form closed after ShowDialog is hidden, not disposed.
        Dim f As New Colg_titulo
        f.Mostrar(Sub_ccolegiado)
        f.ShowDialog()
        f.Dispose()
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint


    End Sub

    Private Sub wsactualizar_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles wsactualizar.SelectedIndexChanged


    End Sub

    Private Sub vuTelefono2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vuTelefono2.TextChanged

    End Sub
End Class

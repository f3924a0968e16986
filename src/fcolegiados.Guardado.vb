Imports System.Data.SqlClient

Partial Public Class fcolegiados
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Guarda la ficha en COLEGIADOS (alta si EsNUEVO) con los mismos campos que lee
    ''' Mostrarcolegiado, graba el movimiento de alta/baja si cambia la situación y vuelve a leer
    ''' la ficha. Devuelve False si falta un dato obligatorio o no se pudo guardar.
    ''' </summary>
    Public Function Almacenar() As Boolean
        Dim MiComando As SqlDataAdapter
        Dim MiDataSet As New DataSet
        Dim RES As String
        Dim Codigo As Long
        Dim okN As Boolean = True

        ' The status label is hidden first so a message from an earlier save or validation does
        ' not linger.
        label.Visible = False

        'MENSAJES DE CONTROL DE LA FORMA.
        If Trim(tcolegiado1.Text) = "" Then
            ' The three required-field checks all run and each overwrites label.Text, so when
            ' several are missing the label shows the last one: Nombre before DNI/CIF before Nº de
            ' Colegiado.
            okN = False
            label.Text = "Falta: Nº de Colegiado"
        End If
        If Trim(MDngalvaTordo.Text) = "" Then
            okN = False
            label.Text = "Falta: DNI/CIF"
        End If
        If Trim(tcolegiado2.Text) = "" Then
            okN = False
            label.Text = "Falta: Nombre"
        End If
        ' Bank accounts are validated only once the required fields have passed and only when they
        ' are not blank. ComprobarIBAN must return "OK", and the first account that fails stops
        ' the second from being checked because okN becomes False.
        For Each cuenta As TextBox In New TextBox() {tcolegiado18, tcolegiado19}
            If okN AndAlso Trim(cuenta.Text) <> "" Then
                RES = ComprobarIBAN(Trim(cuenta.Text))
                If RES <> "OK" Then
                    okN = False
                    label.Text = "¡¡¡CCC!!! " & RES
                End If
            End If
        Next
        ' Returning here leaves the database, the cursor and the Modificacion flag untouched.
        If Not okN Then
            label.Visible = True
            Beep()
            Return False
        End If

        Me.Cursor = Cursors.WaitCursor
        Try
            If EsNUEVO Then
                ' WHERE 1=0 returns no rows but gives the adapter the table's columns, which the
                ' command builder needs to build the INSERT.
                MiComando = New SqlDataAdapter("SELECT * FROM colegiados WHERE 1=0", cn)
                ' New records take the highest existing code plus one, e.g. a maximum of 250 gives
                ' 251; a negative lookup result is treated as 0, so the code becomes 1.
                Codigo = LanzarSQL_Long("Select Max(ccolegiado) from colegiados", "cn")
                If Codigo < 0 Then Codigo = 0
                Codigo = Codigo + 1
            Else
                Codigo = CLng(tcolegiado0.Text)
                ' Existing records are reloaded from the database by the internal code held in
                ' tcolegiado0, passed as a parameter.
                MiComando = New SqlDataAdapter("SELECT * FROM colegiados WHERE ccolegiado=@ccolegiado", cn)
                MiComando.SelectCommand.Parameters.AddWithValue("@ccolegiado", Codigo)
            End If
            MiComando.Fill(MiDataSet, "TABLA")

            ' The command builder derives the INSERT and UPDATE from the SELECT above, so that
            ' query must keep returning the key column.
            Dim micommandbuilder As New SqlCommandBuilder(MiComando)
            ' La fila se localiza sólo por su clave (ccolegiado).
            micommandbuilder.ConflictOption = ConflictOption.OverwriteChanges
            MiComando.InsertCommand = micommandbuilder.GetInsertCommand
            MiComando.UpdateCommand = micommandbuilder.GetUpdateCommand

            Dim FilaActual As DataRow
            ' New records always count as a status change, so their first save also records a
            ' movement.
            Dim CambioSituacion As Boolean = EsNUEVO
            If EsNUEVO Then
                FilaActual = MiDataSet.Tables("TABLA").NewRow()
                FilaActual.Item("ccolegiado") = Codigo
                PonerCampo(FilaActual, "fechacreado", Now)
            Else
                ' If the record no longer exists, Rows(0) throws and the Catch reports that
                ' nothing was saved. The comparisons below prepend "" so that a NULL column
                ' compares as empty text.
                FilaActual = MiDataSet.Tables("TABLA").Rows(0)
                ' El movimiento de alta/baja se graba sólo si cambia algún dato de la situación.
                If ("" & FilaActual.Item("situacion").ToString) <> IIf(OSituacion1.Checked, "Baja", "Alta") Or _
                   ("" & FilaActual.Item("cSituacion").ToString) <> cmbcSituacion.Text Or _
                   ("" & FilaActual.Item("cejerciente").ToString) <> cmbEjerciente.Text Or _
                   ("" & FilaActual.Item("Acreditado").ToString) <> cboAcreditado.Text Then CambioSituacion = True
            End If

            ' Every assignment goes through PonerCampo, which skips columns the table lacks and
            ' converts the control text to the column's type.
            PonerCampo(FilaActual, "ccolegiadoOficial", tcolegiado1.Text)
            PonerCampo(FilaActual, "Acreditado", cboAcreditado.Text)
            ' The DNI/CIF is stored upper-cased whatever the user typed.
            PonerCampo(FilaActual, "dni", UCase(MDngalvaTordo.Text))
            PonerCampo(FilaActual, "nombre", tcolegiado2.Text)
            PonerCampo(FilaActual, "direccion", tcolegiado3.Text)
            PonerCampo(FilaActual, "cp", cbocp1.Text)
            PonerCampo(FilaActual, "poblacion", Cbpoblacion1.Text)
            PonerCampo(FilaActual, "provincia", CboProvincia_Principal.Text)
            PonerCampo(FilaActual, "Particular", tcolegiado7.Text)
            PonerCampo(FilaActual, "Oficina", tcolegiado8.Text)
            PonerCampo(FilaActual, "movil", tcolegiado10.Text)
            PonerCampo(FilaActual, "fax", tcolegiado11.Text)
            PonerCampo(FilaActual, "e-mail", tcolegiado12.Text)
            PonerCampo(FilaActual, "paginaweb", tweb.Text)
            PonerCampo(FilaActual, "facebook", tfacebook.Text)
            PonerCampo(FilaActual, "linkedin", tlinkedin.Text)
            PonerCampo(FilaActual, "twitter", ttwitter.Text)
            PonerCampo(FilaActual, "fechanacimiento", tcolegiado17.Text)
            ' With neither option checked SEXO is not assigned, so an existing record keeps its
            ' stored value.
            If Osexo0.Checked Then
                PonerCampo(FilaActual, "SEXO", "Hombre")
            ElseIf Osexo1.Checked Then
                PonerCampo(FilaActual, "SEXO", "Mujer")
            End If
            PonerCampo(FilaActual, "sociedad", CSocio.Checked)
            PonerCampo(FilaActual, "ccabonos", tcolegiado18.Text)
            PonerCampo(FilaActual, "cccargos", tcolegiado19.Text)
            PonerCampo(FilaActual, "cIBANagenciaAbonos", cIBANagenciaAbonos.Text)
            PonerCampo(FilaActual, "cIBANagenciaCargos", cIBANagenciaCargos.Text)
            PonerCampo(FilaActual, "cpdDireccion", ProteccionDatos0.Checked)
            PonerCampo(FilaActual, "cpdTP", ProteccionDatos1.Checked)
            PonerCampo(FilaActual, "cpdTO", ProteccionDatos2.Checked)
            PonerCampo(FilaActual, "cpdTM", ProteccionDatos3.Checked)
            PonerCampo(FilaActual, "cpdemail", ProteccionDatos4.Checked)
            PonerCampo(FilaActual, "rgpd1", cmbRGPD1.Text)
            PonerCampo(FilaActual, "situacion", IIf(OSituacion1.Checked, "Baja", "Alta"))
            PonerCampo(FilaActual, "cSituacion", cmbcSituacion.Text)
            PonerCampo(FilaActual, "cuentacontabledeudor", tcolegiado31.Text)
            PonerCampo(FilaActual, "cuentacontableacreedor", txtacreedor.Text)
            PonerCampo(FilaActual, "fechacolegiado", tcolegiado53.Text)
            PonerCampo(FilaActual, "fechabaja", tcolegiado46.Text)
            PonerCampo(FilaActual, "causabaja", tcolegiado47.Text)
            PonerCampo(FilaActual, "cFechaCaducidad", txtFechaCaducidad.Text)
            PonerCampo(FilaActual, "cuotacolegial", Tcolegiado20.Text)
            PonerCampo(FilaActual, "cuotacolegial2", CuotaColegial2.Text)
            ' The delegation is written only when one is chosen, as the value F_delegacion_2
            ' returns for the displayed text; a blank choice keeps the stored value.
            If cmbDelegacion.Text <> "" Then PonerCampo(FilaActual, "delegacion", F_delegacion_2(cmbDelegacion.Text))
            PonerCampo(FilaActual, "NoRemesar", chkNoRemesar.Checked)
            PonerCampo(FilaActual, "cColegiadoConSaldo", cColegiadoConSaldo.Checked)
            PonerCampo(FilaActual, "bonovisado", chkBonoVisado.Checked)
            PonerCampo(FilaActual, "cconfiscal", cconfiscal.Checked)
            PonerCampo(FilaActual, "cporreferencia", cporreferencia.Checked)
            PonerCampo(FilaActual, "Incom_Activo", Incom_Activo.Checked)
            PonerCampo(FilaActual, "Inhab_Activo", Inhab_Activo.Checked)
            PonerCampo(FilaActual, "numconsejo", tcolegiado56.Text)
            PonerCampo(FilaActual, "cEscuelaUniversitaria", tColegiado52.Text)
            PonerCampo(FilaActual, "fechaterminocarrera", tcolegiado44.Text)
            PonerCampo(FilaActual, "procedencia", tcolegiado45.Text)
            PonerCampo(FilaActual, "cFechaPrimeraColegiacion", cFechaPrimeraColegiacion.Text)
            PonerCampo(FilaActual, "regtitulo", regtitulo.Text)
            PonerCampo(FilaActual, "cejerciente", cmbEjerciente.Text)
            PonerCampo(FilaActual, "CFUNCIONARIO", ONatJur0.Checked)
            PonerCampo(FilaActual, "CASALARIADO", ONatJur1.Checked)
            PonerCampo(FilaActual, "CLIBERAL", ONatJur2.Checked)
            PonerCampo(FilaActual, "COTROS", ONatJur3.Checked)
            ' These checks run in order, so if more than one option were checked the highest
            ' number would win; with none checked the stored value is kept.
            If otadmin1.Checked Then PonerCampo(FilaActual, "TRABAJOADMINISTRACION", "1")
            If otadmin2.Checked Then PonerCampo(FilaActual, "TRABAJOADMINISTRACION", "2")
            If otadmin3.Checked Then PonerCampo(FilaActual, "TRABAJOADMINISTRACION", "3")
            If otadmin4.Checked Then PonerCampo(FilaActual, "TRABAJOADMINISTRACION", "4")
            PonerCampo(FilaActual, "cOrganismo", tcolegiado100.Text)
            PonerCampo(FilaActual, "conPREMAAT", conPREMAAT.Checked)
            PonerCampo(FilaActual, "npremaat", tcolegiado33.Text)
            PonerCampo(FilaActual, "NoRemesarPREMAAT", NoRemesarPREMAAT.Checked)
            PonerCampo(FilaActual, "fechaAltaMutua1", tcolegiado58.Text)
            PonerCampo(FilaActual, "fechaMutualPas2", tcolegiado62.Text)
            PonerCampo(FilaActual, "fechaAltaMutua2", tcolegiado61.Text)
            PonerCampo(FilaActual, "PREMAAT_SITUACION", cmbPREMAAT.Text)
            PonerCampo(FilaActual, "musaatPLUS", cmbMUSAATPLUS.Text)
            PonerCampo(FilaActual, "NoRemesarSRC", NoRemesarSRC.Checked)
            PonerCampo(FilaActual, "conmusat", CMusaat.Checked)
            PonerCampo(FilaActual, "ctipopoliza", cTipoPoliza.Text)
            PonerCampo(FilaActual, "nmusaat", tcolegiado32.Text)
            PonerCampo(FilaActual, "npoliza", tcolegiado34.Text)
            PonerCampo(FilaActual, "importecobertura", cboPrimaComplementaria.Text)
            PonerCampo(FilaActual, "responsabilidadcivil", tcolegiado29.Text)
            PonerCampo(FilaActual, "SRC1", tcolegiado41.Text)
            PonerCampo(FilaActual, "SRC2", tcolegiado42.Text)
            PonerCampo(FilaActual, "cfechasrcefecto", txtfechaefectosrc.Text)
            PonerCampo(FilaActual, "cfechaSRCbaja", txtfechabajasrc.Text)
            PonerCampo(FilaActual, "complementoG1", complementoG1.Text)
            PonerCampo(FilaActual, "claveSeguridadSocial", claveSeguridadSocial.Text)
            PonerCampo(FilaActual, "Observaciones", tcolegiado63.Text)
            ' fechamodificacion is set on every save, whereas fechacreado is set only when the
            ' record is created.
            PonerCampo(FilaActual, "fechamodificacion", Now)

            ' Only a new row has to be added to the table; Update then sends an INSERT for the
            ' added row or an UPDATE for the modified loaded row.
            If EsNUEVO Then MiDataSet.Tables("TABLA").Rows.Add(FilaActual)
            MiComando.Update(MiDataSet, "TABLA")

            ' The code is shown in tcolegiado0 before the movement is recorded and the record
            ' reloaded, and from then on it marks the record as saved for AbrirFormDorteno.
            tcolegiado0.Text = Codigo
            ' The movement is recorded only after the row has been sent to the database, and only
            ' when the status data changed or the record is new.
            If CambioSituacion Then grabar_registroMovimiento()
            EsNUEVO = False
            importXml = False

            ' The record is reloaded so the form shows the values as stored after PonerCampo's
            ' conversions. Codigo is a Long, so the concatenation adds only digits to the query.
            Mostrarcolegiado("Select * from colegiados WHERE ccolegiado=" & Codigo)
            ' The flags are reset only after the reload, so the form ends up unmodified with
            ' saving disabled.
            Modificacion = False
            btn_guardar.Enabled = False
            label.Text = "Guardado Correctamente"
            label.Visible = True
            Me.Cursor = Cursors.Default
            Return True
        Catch ey As Exception
            ' On failure EsNUEVO and Modificacion keep their values, so another attempt on a new
            ' record looks up the next code again.
            label.Text = "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!"
            label.Visible = True
            AlmacenarERROR("Incidencia-157", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ey.Message, "fcolegiados.Almacenar", False)
        End Try
        Me.Cursor = Cursors.Default
        Return False
    End Function

    ''' <summary>
    ''' Pasa el valor de un control a la columna con el tipo de la columna; un texto vacío (o que
    ''' no es número o fecha en una columna de ese tipo) se guarda como NULL, salvo un importe vacío,
    ''' que se guarda como 0 (la ficha lo muestra 0,00). Las columnas que la tabla no tiene se saltan.
    ''' </summary>
    Private Sub PonerCampo(ByVal Fila As DataRow, ByVal Campo As String, ByVal Valor As Object)
        If Not Fila.Table.Columns.Contains(Campo) Then Exit Sub
        Dim Tipo As Type = Fila.Table.Columns(Campo).DataType
        ' Texto is the trimmed text form of the value and is what every branch below inspects when
        ' the value is not already a Boolean or a Date.
        Dim Texto As String = Trim("" & Valor.ToString)
        Dim Fecha As Date
        ' Booleans pass through unchanged. Text is True for "1", "TRUE", "SI" or "SÍ" in any case,
        ' or for any non-zero number, e.g. "2" gives True and "abc" gives False, while blank text
        ' gives NULL.
        If Tipo Is GetType(Boolean) Then
            If TypeOf Valor Is Boolean Then
                Fila.Item(Campo) = Valor
            ElseIf Texto = "" Then
                Fila.Item(Campo) = DBNull.Value
            Else
                Fila.Item(Campo) = (Texto = "1" Or UCase(Texto) = "TRUE" Or UCase(Texto) = "SI" Or UCase(Texto) = "SÍ" Or (IsNumeric(Texto) AndAlso Val(Texto) <> 0))
            End If
        ElseIf Tipo Is GetType(DateTime) Then
            ' Date values pass through. Text is parsed day-first as es-ES, then with the machine's
            ' culture, and text that neither accepts becomes NULL.
            If TypeOf Valor Is Date Then
                Fila.Item(Campo) = Valor
            ElseIf Date.TryParse(Texto, System.Globalization.CultureInfo.GetCultureInfo("es-ES"), System.Globalization.DateTimeStyles.None, Fecha) OrElse Date.TryParse(Texto, Fecha) Then
                ' La ficha muestra las fechas como dd/MM/yyyy.
                Fila.Item(Campo) = Fecha
            Else
                Fila.Item(Campo) = DBNull.Value
            End If
        ElseIf Tipo Is GetType(String) Then
            ' In text columns a Boolean is stored as "1" or "0", and blank text as NULL.
            If TypeOf Valor Is Boolean Then Texto = IIf(Valor, "1", "0")
            If Texto = "" Then
                Fila.Item(Campo) = DBNull.Value
            Else
                Fila.Item(Campo) = Texto
            End If
        Else
            ' Other column types are treated as numeric. Booleans become 1 or 0, numeric text is
            ' converted with CDec (IsNumeric and CDec both follow the current culture), and any
            ' other non-blank text becomes NULL.
            If TypeOf Valor Is Boolean Then
                Fila.Item(Campo) = IIf(Valor, 1, 0)
            ElseIf IsNumeric(Texto) Then
                Fila.Item(Campo) = CDec(Texto)
            ElseIf Texto = "" Then
                Fila.Item(Campo) = 0
            Else
                Fila.Item(Campo) = DBNull.Value
            End If
        End If
    End Sub

End Class

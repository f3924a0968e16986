' Manages the editing side of a general entry and exit register. It deletes the newest record of
' the server year, looks up member and client names as their codes are typed, attaches a chosen
' PDF to a saved record, and exports a date range to a spreadsheet. Most methods choose their
' table and key column from the shared tipo_operacion string and share one command object (Carga),
' one reader and the sql and sql2 fields, so each query overwrites the text left by the one
' before. After a save, the document is attached, the list is refreshed with busqueda_registro,
' and PrepararRegistroNuevo puts the form back into new-record mode.
Imports System.IO

Partial Public Class frm_registros_generales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Finds the highest number of the current server year in the table for tipo_operacion and,
    ''' after confirmation, deletes that row. The key is rebuilt from its numeric part and appended
    ''' to the DELETE text in sql.
    ''' </summary>
    Private Sub borrar_ultimo()
        Dim ultimo As String
        Try
            Dim nu_nuevo As Integer = 0
            ultimo = ""
            Select Case tipo_operacion
                Case "Entrada"
                    ultimo = "RE/" + CStr(G_FechaServidor_S.Year) + "-"
                    ' Descending text order gives the highest number first only because the
                    ' sequence part is zero-padded to five digits, so text order matches numeric
                    ' order.
                    sql2 = "SELECT * " & _
                        "FROM Registro_Entradas " & _
                        "WHERE RENumeroEntrada LIKE 'RE/" + CStr(G_FechaServidor_S.Year) + "-%' " & _
                        "order by RENumeroEntrada desc"
                    ' The key value is not added here; the quoted key is appended once it has been
                    ' rebuilt.
                    sql = "DELETE FROM " + "Registro_Entradas" + " WHERE RENumeroEntrada="
                Case "Entrada Agencia"
                    ultimo = "RE/" + CStr(G_FechaServidor_S.Year) + "-"
                    sql2 = "SELECT * " & _
                        "FROM Registro_Entradas_Agencia " & _
                        "WHERE RENumeroEntrada LIKE 'RE/" + CStr(G_FechaServidor_S.Year) + "-%' " & _
                        "order by RENumeroEntrada desc"
                    sql = "DELETE FROM " + "Registro_Entradas_Agencia" + " WHERE RENumeroEntrada="
                Case "Salida"
                    ultimo = "RS/" + CStr(G_FechaServidor_S.Year) + "-"
                    sql2 = "SELECT * " & _
                    "FROM Registro_Salidas " & _
                    "WHERE RSNumeroSalida LIKE 'RS/" + CStr(G_FechaServidor_S.Year) + "-%' " & _
                    "order by RSNumeroSalida desc"
                    sql = "DELETE FROM " + "Registro_Salidas" + " WHERE RSNumeroSalida="
                Case "Salida Agencia"
                    ultimo = "RS/" + CStr(G_FechaServidor_S.Year) + "-"
                    sql2 = "SELECT * " & _
                    "FROM Registro_Salidas_Agencia " & _
                    "WHERE RSNumeroSalida LIKE 'RS/" + CStr(G_FechaServidor_S.Year) + "-%' " & _
                    "order by RSNumeroSalida desc"
                    sql = "DELETE FROM " + "Registro_Salidas_Agencia" + " WHERE RSNumeroSalida="
                Case "Entrada Fundacion"
                    ultimo = "RE/" + CStr(G_FechaServidor_S.Year) + "-"
                    sql2 = "SELECT * " & _
                    "FROM Registro_Entradas_Fundacion " & _
                    "WHERE RNumero LIKE 'RE/" + CStr(G_FechaServidor_S.Year) + "-%' " & _
                    "order by RNumero desc"
                    sql = "DELETE FROM " + "Registro_Entradas_Fundacion" + " WHERE RNumero="
                Case "Salida Fundacion"
                    ultimo = "RS/" + CStr(G_FechaServidor_S.Year) + "-"
                    sql2 = "SELECT * " & _
                    "FROM Registro_Salidas_Fundacion " & _
                    "WHERE RNumero LIKE 'RS/" + CStr(G_FechaServidor_S.Year) + "-%' " & _
                    "order by RNumero desc"
                    sql = "DELETE FROM " + "Registro_Salidas_Fundacion" + " WHERE RNumero="
            End Select

            'obtiene el ultimo registro insertado
            nu_nuevo = 0
            Carga.Connection = cn
            Carga.CommandText = sql2
            reader = Carga.ExecuteReader
            While reader.Read
                ' The prefix ("RE/" or "RS/", four-digit year and "-") is 8 characters, so Mid
                ' from position 9 takes the sequence part. For example, "RS/<year>-00042" gives
                ' "00042", which converts to 42. Only the first row, the highest, is needed. A
                ' suffix that is not numeric throws and goes to the Catch.
                nu_nuevo = Mid(reader.GetString(0), 9)
                Exit While
            End While
            reader.Close()

            ' Zero means no row matched the year, so nothing is deleted.
            If nu_nuevo > 0 Then
                ' Pads back to five digits so the key equals the stored value. For example, 42
                ' falls in the 10 to 99 branch and becomes prefix + "000" + "42".
                If nu_nuevo < 10 Then
                    ultimo = ultimo + "0000" + CStr(nu_nuevo)
                End If
                If nu_nuevo >= 10 And nu_nuevo < 100 Then
                    ultimo = ultimo + "000" + CStr(nu_nuevo)
                End If
                If nu_nuevo >= 100 And nu_nuevo < 1000 Then
                    ultimo = ultimo + "00" + CStr(nu_nuevo)
                End If
                If nu_nuevo >= 1000 And nu_nuevo < 10000 Then
                    ultimo = ultimo + "0" + CStr(nu_nuevo)
                End If
                If nu_nuevo >= 10000 And nu_nuevo < 100000 Then
                    ultimo = ultimo + CStr(nu_nuevo)
                End If
                sql = sql + "'" + ultimo + "'"
            Else
                MsgBox("Ningun registro seleccionado")
                Exit Sub
            End If

            Dim msg As Integer
            ' vbDefaultButton2 makes No the default, so pressing Enter does not delete.
            msg = MsgBox("¿Esta seguro que quiere ELIMINAR el registro '" + ultimo + "' ?.", vbQuestion + vbYesNo + vbDefaultButton2, "Eliminar Registro.")
            If msg = vbYes Then
                Carga.Connection = cn
                Carga.CommandText = sql
                Carga.ExecuteNonQuery()
            End If
        Catch ex As Exception
            ' Failures, including a bad number conversion, are logged rather than shown, and no
            ' row is deleted.
            funcionesGenerales.AlmacenarERROR("Incidencia-213", ex.Message, "Borrar último Registro", False)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every change to TB_Ccolegiadooficial, so one query is made per keystroke.
    ''' </summary>
    Private Sub cargar_colegiado()
        Dim sw As Boolean = False

        sql2 = "SELECT CColegiado,Nombre " & _
             "from COLEGIADOS " & _
              "WHERE CColegiadoOficial=@CColegiadoOficial"
        Carga.Connection = cn
        Carga.CommandText = sql2
        ' Carga is shared with other methods, so its parameters are cleared before use and again
        ' afterwards. This stops one query's parameters from reaching the next.
        Carga.Parameters.Clear()
        Carga.Parameters.AddWithValue("@CColegiadoOficial", TB_Ccolegiadooficial.Text.ToString)
        reader = Carga.ExecuteReader
        ' If several members share the official code, the last row wins. With no match,
        ' TB_CColegiado is cleared.
        While reader.Read
            ' GetInt32 requires CColegiado to be an integer column; the value is converted
            ' implicitly to text for the box.
            TB_CColegiado.Text = reader.GetInt32(0)
            TB_NombreCol.Text = reader.GetString(1)
            sw = True
        End While
        If sw = False Then
            TB_NombreCol.Text = "Sin coincidencias"
            TB_CColegiado.Text = ""
        End If
        reader.Close()
        Carga.Parameters.Clear()
    End Sub

    ''' <summary>
    ''' Same pattern as cargar_colegiado, but with no match the name box is emptied. There is no Try
    ''' here, so a query error reaches the TextChanged handler.
    ''' </summary>
    Private Sub cargar_cliente()
        Dim sw As Boolean = False

        sql2 = "SELECT Nombre " & _
             "from CLIENTES " & _
              "WHERE CCliente=@CCliente"
        Carga.Connection = cn
        Carga.CommandText = sql2
        Carga.Parameters.Clear()
        Carga.Parameters.AddWithValue("@CCliente", TB_ccliente.Text.ToString)
        reader = Carga.ExecuteReader
        While reader.Read
            TB_NomCli.Text = reader.GetString(0)
            sw = True
        End While
        If sw = False Then
            TB_NomCli.Text = ""
        End If
        reader.Close()
        Carga.Parameters.Clear()
    End Sub

    ''' <summary>
    ''' Sets Nuevo so the next save inserts instead of updating. It also resets B_ExAbrir to
    ''' "Examinar...", the caption that B_ExAbrir_Click reads to pick a file instead of opening the
    ''' stored one.
    ''' </summary>
    Private Sub limpiar(ByVal f As Form)
        Nuevo = True
        cbo_datos.Text = ""
        txtDatos3.Text = ""
        txt_datos2.Text = ""
        ' The contract year defaults to the server year; the number part is left for the user.
        TB_NContrato1.Text = G_FechaServidor_S.Year
        TB_NContrato2.Text = ""
        TB_Ccolegiadooficial.Text = ""
        TB_ccliente.Text = ""
        TB_Fichero.Text = ""
        CB_Departamento.Text = ""
        B_ExAbrir.Enabled = True
        B_ExAbrir.Text = "Examinar..."
        TB_Fichero.Enabled = True
        lblcsv.Text = ""
    End Sub

    ''' <summary>
    ''' Uses the file path held in NuevoFichero_a_grabar and clears it at once. A second call then
    ''' does nothing, even if this attempt failed or was cancelled.
    ''' </summary>
    Private Sub Cargar_Documento()
        If NuevoFichero_a_grabar <> "" Then
            Dim NombreFicheroOriginal As String = NuevoFichero_a_grabar
            NuevoFichero_a_grabar = ""
            Dim nombreCarpeta As String
            Dim nombreFichero As String

            Try

                Dim Modulo As String = ""
                Select Case tipo_operacion
                    Case "Entrada"
                        Modulo = "COAAT"
                    Case "Salida"
                        Modulo = "COAAT"
                    Case "Entrada Agencia"
                        Modulo = "AGENCIA"
                    Case "Salida Agencia"
                        Modulo = "AGENCIA"
                    Case "Entrada Fundacion"
                        Modulo = "FUNDACION"
                    Case "Salida Fundacion"
                        Modulo = "FUNDACION"
                End Select

                ' The target is G_RutaEntradaSalida\Modulo\year\month\. The month is not padded,
                ' so March gives "3". The file name is the record number without slashes, so
                ' "RE/<year>-00012" becomes "RE<year>-00012.pdf".
                nombreCarpeta = G_RutaEntradaSalida + "\" + Modulo + "\" + G_FechaServidor_S.Year.ToString() + "\" + G_FechaServidor_S.Month.ToString() + "\"
                nombreFichero = G_RutaEntradaSalida + "\" + Modulo + "\" + G_FechaServidor_S.Year.ToString() + "\" + G_FechaServidor_S.Month.ToString() + "\" + TB_Numero.Text.Replace("/", "") + ".pdf"
                ' If the chosen file does not exist, the method ends without a message and the
                ' record keeps its old path.
                If File.Exists(NombreFicheroOriginal) Then
                    If Not FileIO.FileSystem.DirectoryExists(nombreCarpeta) Then
                        FileIO.FileSystem.CreateDirectory(nombreCarpeta)
                    End If
                    If File.Exists(nombreFichero) Then
                        ' On Cancel, the old file and stored path are kept. The chosen file has
                        ' already been cleared, so it must be picked again.
                        If MsgBoxResult.Ok = MsgBox("Se eliminará un fichero anterior para ese registro, ¿Desea Continuar?", MsgBoxStyle.OkCancel) Then
                            File.Delete(nombreFichero)
                        Else
                            Exit Sub
                        End If
                    End If

                    ' The destination PDF is produced from the original by ImprimirSelloRegistro,
                    ' which also gets the operation type, number and date, before the path is
                    ' stored.
                    listadosgenerales.ImprimirSelloRegistro(NombreFicheroOriginal, nombreFichero, tipo_operacion, TB_Numero.Text, TB_Fecha.Text)
                    ' The stored path is relative and starts with a backslash, so B_ExAbrir_Click
                    ' can prefix G_RutaEntradaSalida to open it.
                    Dim Ruta As String = "\" + Modulo + "\" + G_FechaServidor_S.Year.ToString + "\" + G_FechaServidor_S.Month.ToString + "\" + TB_Numero.Text.Replace("/", "") + ".pdf"
                    If tipo_operacion.Equals("Entrada") Then sql = "UPDATE Registro_Entradas SET RERuta=@Ruta WHERE RENumeroEntrada=@Numero"
                    If tipo_operacion.Equals("Entrada Agencia") Then sql = "UPDATE Registro_Entradas_Agencia SET RERuta=@Ruta WHERE RENumeroEntrada=@Numero"
                    If tipo_operacion.Equals("Salida") Then sql = "UPDATE Registro_Salidas SET RSRuta=@Ruta WHERE RSNumeroSalida=@Numero"
                    If tipo_operacion.Equals("Salida Agencia") Then sql = "UPDATE Registro_Salidas_Agencia SET RSRuta=@Ruta WHERE RSNumeroSalida=@Numero"
                    If tipo_operacion.Equals("Entrada Fundacion") Then sql = "UPDATE Registro_Entradas_Fundacion SET RRuta=@Ruta WHERE RNumero=@Numero"
                    If tipo_operacion.Equals("Salida Fundacion") Then sql = "UPDATE Registro_Salidas_Fundacion SET RRuta=@Ruta WHERE RNumero=@Numero"

                    ' Carga.Connection is not set here; the connection assigned by an earlier use
                    ' of Carga is relied on.
                    Carga.CommandText = sql
                    Carga.Parameters.Clear()
                    Carga.Parameters.AddWithValue("@Ruta", Ruta)
                    Carga.Parameters.AddWithValue("@Numero", TB_Numero.Text)
                    Carga.ExecuteNonQuery()
                    Carga.Parameters.Clear()

                End If
            Catch ex As Exception
                funcionesGenerales.AlmacenarERROR("Incidencia-150", ex.Message, "Registro ES", False)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Pads the contract number to five digits when focus leaves, for example "42" to "00042".
    ''' Values of 100000 or more match no branch and are left as typed.
    ''' </summary>
    Private Sub TB_NContrato2_Leave(sender As Object, e As EventArgs) Handles TB_NContrato2.Leave
        If TB_NContrato2.Text <> "" Then
            Dim ultimo_contrato As Integer = TB_NContrato2.Text
            If ultimo_contrato < 10 Then
                TB_NContrato2.Text = "0000" + CStr(ultimo_contrato)
            End If
            If ultimo_contrato >= 10 And ultimo_contrato < 100 Then
                TB_NContrato2.Text = "000" + CStr(ultimo_contrato)
            End If
            If ultimo_contrato >= 100 And ultimo_contrato < 1000 Then
                TB_NContrato2.Text = "00" + CStr(ultimo_contrato)
            End If
            If ultimo_contrato >= 1000 And ultimo_contrato < 10000 Then
                TB_NContrato2.Text = "0" + CStr(ultimo_contrato)
            End If
            If ultimo_contrato >= 10000 And ultimo_contrato < 100000 Then
                TB_NContrato2.Text = "" + CStr(ultimo_contrato)
            End If
        End If
    End Sub

    ''' <summary>
    ''' IsNumeric on the typed character swallows every non-digit key, Backspace included.
    ''' </summary>
    Private Sub TB_NContrato2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TB_NContrato2.KeyPress
        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True 'deshabilito el texto entrante en el TextBox  
        End If
    End Sub

    Private Sub TB_NContrato1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TB_NContrato1.KeyPress
        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True 'deshabilito el texto entrante en el TextBox  
        End If
    End Sub

    ''' <summary>
    ''' This method has no Handles clause. It switches to insert mode and reloads through
    ''' cargar_datos.
    ''' </summary>
    Private Sub cmdNuevaRegEntrada_Click(sender As Object, e As EventArgs)
        Nuevo = True
        cargar_datos()
    End Sub

    ''' <summary>
    ''' Saving needs both cbo_datos and txt_datos2 to be filled. existen_datos is 0 or 1 and is
    ''' tested as a Boolean.
    ''' </summary>
    Private Sub btn_guardar_Click(sender As Object, e As EventArgs) Handles btn_guardar.Click
        Dim existen_datos As Integer
        If cbo_datos.Text = "" OrElse txt_datos2.Text = "" Then
            existen_datos = 0
        Else
            existen_datos = 1
        End If

        If existen_datos Then
            Cursor = Cursors.WaitCursor
            If Nuevo = True Then
                Guardar_nuevo()
            End If
            ' Nuevo is checked again instead of using Else, so its value after Guardar_nuevo
            ' decides whether this branch also runs.
            If Nuevo = False Then
                Dim Msg As Integer
                Msg = MsgBox("¿Esta seguro que quiere ACTUALIZAR el registro '" + TB_Numero.Text + "' ?.", vbQuestion + vbYesNo + vbCritical + vbDefaultButton2, "Actualizar Registro.")
                If Msg = MsgBoxResult.Yes Then
                    actualizar_Registro()
                    ' The document is only attached when FicheroModificado is False.
                    If FicheroModificado = False Then
                        Cargar_Documento()
                    End If
                End If
            End If
            ' Bloqueo_Busqueda is cleared before busqueda_registro reloads the list.
            Bloqueo_Busqueda = False
            busqueda_registro()
            Cursor = Cursors.Default

            ' The form returns to new-record mode after any save attempt, even when the update was
            ' declined.
            PrepararRegistroNuevo()

        Else
            MsgBox("Rellene todos los campos")
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The list is refreshed even when nothing was deleted or the user answered No.
    ''' </summary>
    Private Sub Borrar_Click(sender As Object, e As EventArgs) Handles Borrar.Click
        borrar_ultimo()
        busqueda_registro()
    End Sub

    Private Sub TB_Ccolegiadooficial_TextChanged(sender As Object, e As EventArgs) Handles TB_Ccolegiadooficial.TextChanged
        cargar_colegiado()
    End Sub

    ''' <summary>
    ''' Refreshing first fills L_SQL from the current filters. A non-empty L_SQL then replaces the
    ''' plain date-range query inside ImprimirExcel.
    ''' </summary>
    Private Sub cmdImprimir_Click(sender As Object, e As EventArgs) Handles cmdImprimir.Click
        busqueda_registro()
        ImprimirExcel(L_SQL)
    End Sub

    ''' <summary>
    ''' vsqlAux is untyped. Unless it is empty, it overrides the query built from tipo_operacion,
    ''' Desde and Hasta.
    ''' </summary>
    Private Sub ImprimirExcel(vsqlAux)
        Me.Cursor = Cursors.WaitCursor
        'Creamos la consulta sql apropiada
        If tipo_operacion = "Entrada" Then
            ' The range runs from 00:00:00 on Desde up to, but not including, 00:00:00 on the
            ' day after Hasta, so both whole days are included.
            sql = "SELECT ISNULL(RENumeroEntrada,''),ISNULL(REFechaEntrada,''),ISNULL(REDocumento,''),ISNULL(REOrigen,''),ISNULL(REConceptoAsunto,''),ISNULL(RECodExpediente,'')," & _
            "ISNULL(RECColegiadoOficial,''),ISNULL(RECCliente,'') " & _
            "from Registro_Entradas WHERE REFechaEntrada >='" & _
            Desde.Text.ToString & " 00:00:00' AND REFechaEntrada < DATEADD(day,1,'" & Hasta.Text.ToString & " 00:00:00') "
        End If
        If tipo_operacion = "Entrada Agencia" Then
            sql = "SELECT ISNULL(RENumeroEntrada,''),ISNULL(REFechaEntrada,''),ISNULL(REDocumento,''),ISNULL(REOrigen,''),ISNULL(REConceptoAsunto,''),ISNULL(RECodExpediente,'')," & _
            "ISNULL(RECColegiadoOficial,''),ISNULL(RECCliente,'') " & _
            "from Registro_Entradas_Agencia WHERE REFechaEntrada >='" & _
            Desde.Text.ToString & " 00:00:00' AND REFechaEntrada < DATEADD(day,1,'" & Hasta.Text.ToString & " 00:00:00') "
        End If
        ' Exit tables use the addressee column where entry tables use the origin column. The
        ' Fundacion tables use one ROrigenDestinatario column for both. The date texts are spliced
        ' into the SQL, so they must be in a format the server accepts.
        If tipo_operacion = "Salida" Then
            sql = "SELECT ISNULL(RSNumeroSalida,''),ISNULL(RSFechaSalida,''),ISNULL(RSDocumento,''),ISNULL(RSDestinatario,''),ISNULL(RSConceptoAsunto,''),ISNULL(RSCodExpediente,'')," & _
            "ISNULL(RSCColegiadoOficial,''),ISNULL(RSCCliente,'') " & _
            "from Registro_Salidas WHERE RSFechaSalida >='" & _
            Desde.Text.ToString & " 00:00:00' AND RSFechaSalida < DATEADD(day,1,'" & Hasta.Text.ToString & " 00:00:00') "
        End If
        If tipo_operacion = "Salida Agencia" Then
            sql = "SELECT ISNULL(RSNumeroSalida,''),ISNULL(RSFechaSalida,''),ISNULL(RSDocumento,''),ISNULL(RSDestinatario,''),ISNULL(RSConceptoAsunto,''),ISNULL(RSCodExpediente,'')," & _
            "ISNULL(RSCColegiadoOficial,''),ISNULL(RSCCliente,'') " & _
            "from Registro_Salidas_Agencia WHERE RSFechaSalida >='" & _
            Desde.Text.ToString & " 00:00:00' AND RSFechaSalida < DATEADD(day,1,'" & Hasta.Text.ToString & " 00:00:00') "
        End If
        If tipo_operacion = "Entrada Fundacion" Then
            sql = "SELECT ISNULL(RNumero,''),ISNULL(RFecha,''),ISNULL(RDocumento,''),ISNULL(ROrigenDestinatario,''),ISNULL(RConceptoAsunto,''),ISNULL(RCodExpediente,'')," & _
            "ISNULL(RCColegiadoOficial,''),ISNULL(RCCliente,'') " & _
            "from Registro_Entradas_Fundacion WHERE RFecha >='" & _
            Desde.Text.ToString & " 00:00:00' AND RFecha < DATEADD(day,1,'" & Hasta.Text.ToString & " 00:00:00') "
        End If
        If tipo_operacion = "Salida Fundacion" Then
            sql = "SELECT ISNULL(RNumero,''),ISNULL(RFecha,''),ISNULL(RDocumento,''),ISNULL(ROrigenDestinatario,''),ISNULL(RConceptoAsunto,''),ISNULL(RCodExpediente,'')," & _
            "ISNULL(RCColegiadoOficial,''),ISNULL(RCCliente,'') " & _
            "from Registro_Salidas_Fundacion WHERE RFecha >='" & _
            Desde.Text.ToString & " 00:00:00' AND RFecha < DATEADD(day,1,'" & Hasta.Text.ToString & " 00:00:00') "
        End If

        ' The built query is only used when vsqlAux is empty. Otherwise it is discarded.
        If vsqlAux <> "" Then
            sql = vsqlAux
        End If
        ' The final query text goes to LlenarExcel, and the wait cursor is reset afterwards.
        funcionesGenerales.LlenarExcel(sql, "syveZo")
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub releaseObject(ByVal obj As Object)

    End Sub

    Private Sub TB_ccliente_TextChanged(sender As Object, e As EventArgs) Handles TB_ccliente.TextChanged
        cargar_cliente()
    End Sub

    ''' <summary>
    ''' Enter in TB_Otros runs the search, so free-text filtering happens on demand rather than per
    ''' keystroke.
    ''' </summary>
    Private Sub TB_Otros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TB_Otros.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Then
            busqueda_registro()
        End If
    End Sub

    ''' <summary>
    ''' Each filter control re-runs the search when it changes, so changing Desde and then Hasta
    ''' queries twice.
    ''' </summary>
    Private Sub Documentacion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Documentacion.SelectedIndexChanged
        busqueda_registro()
    End Sub

    Private Sub Otros_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Otros.SelectedIndexChanged
        busqueda_registro()
    End Sub

    Private Sub Hasta_ValueChanged(sender As Object, e As EventArgs) Handles Hasta.ValueChanged
        busqueda_registro()
    End Sub
    Private Sub Desde_ValueChanged(sender As Object, e As EventArgs) Handles Desde.ValueChanged
        busqueda_registro()
    End Sub

    Private Sub B_limpiar_Click_1(sender As Object, e As EventArgs) Handles B_limpiar.Click
        PrepararRegistroNuevo()
    End Sub

    ''' <summary>
    ''' Restores the new-record look and hides B_Modificar. It clears FicheroModificado so a later
    ''' update attaches the chosen file, then blanks the inputs and reloads.
    ''' </summary>
    Private Sub PrepararRegistroNuevo()
        Panel1.BackColor = Color.LightSteelBlue
        L_Tipo.Text = "NUEVO"
        L_Tipo.BackColor = Color.LightSteelBlue
        L_Tipo.ForeColor = Color.White
        TB_Fecha.BackColor = Color.LightSteelBlue
        B_Modificar.Visible = False
        FicheroModificado = False
        limpiar(Me)
        cargar_datos()
    End Sub

    ''' <summary>
    ''' The button has two roles, chosen by its caption. "Examinar..." or "Añadir..." picks a file
    ''' to attach; any other caption opens the stored PDF of the selected row.
    ''' </summary>
    Private Sub B_ExAbrir_Click(sender As Object, e As EventArgs) Handles B_ExAbrir.Click

        If B_ExAbrir.Text = "Examinar..." Or B_ExAbrir.Text = "Añadir..." Then
            NuevoFichero_a_grabar = ""
            Dim f As New OpenFileDialog
            f.Filter = "Archivos de Acrobat Reader (*.pdf)|*.pdf|Todos los archivos (*.*)|*.*"
            f.Multiselect = False
            ' A typed path to a missing file is accepted here; Cargar_Documento later skips it
            ' through File.Exists.
            f.CheckFileExists = False
            f.Title = "Selección de fichero"
            f.InitialDirectory = G_RutaEscaner


            f.ShowDialog()
            ' Cancelling leaves FileName empty, so NuevoFichero_a_grabar stays empty and nothing
            ' is attached.
            If f.FileName <> "" Then

                Dim fichero As String
                fichero = f.FileName
                NuevoFichero_a_grabar = fichero
                TB_Fichero.Text = fichero
            End If
        Else
            Try
                Dim psi As New ProcessStartInfo
                psi.UseShellExecute = True
                ' The tenth selected cell of G_Busqueda is expected to hold the relative path
                ' stored by Cargar_Documento, which begins with a backslash.
                psi.FileName = G_RutaEntradaSalida + G_Busqueda.SelectedCells(9).Value.ToString
                ' The file is opened only when the path contains ".pdf". An empty cell opens
                ' nothing.
                If psi.FileName.Contains(".pdf") Then
                    Process.Start(psi)
                End If


            Catch ex As Exception
                ' Any failure, including an empty selection, is reported as a missing file.
                MsgBox("El fichero no existe")
            End Try
        End If
    End Sub
End Class

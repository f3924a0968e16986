Imports System.Data.SqlClient

Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when no lock row exists for the record. Each lock row shows its own warning and
    ''' makes the result False.
    ''' </summary>
    Private Function COMPROBAR_CONTRATO_BLOQUEADO(ByVal CodExpediente As String) As Boolean
        Dim SQL As String = "SELECT * FROM CONTRATOS_BLOQUEO WHERE cbCodExpediente=@cbCodExpediente"
        ' The result starts as True and each lock row found turns it False. With no rows the loop
        ' does nothing and the record counts as free.
        Dim Resultado As Boolean = True
        Try
            Dim comBLOQUEADO As New SqlCommand(SQL, cn)
            comBLOQUEADO.Parameters.AddWithValue("@cbCodExpediente", If(CodExpediente, String.Empty))
            Dim dtBLOQUEADO As New DataTable
            dtBLOQUEADO.Load(comBLOQUEADO.ExecuteReader)
            For Each filaBLOqUEADO As DataRow In dtBLOQUEADO.Rows
                ' The cursor is reset before each warning so the message box doesn't appear under
                ' a wait cursor.
                Me.Cursor = Cursors.Default
                MsgBox("El expediente " & filaBLOqUEADO("cbCodExpediente") & " está bloqueado " & vbNewLine &
                    "Usuario " & filaBLOqUEADO("USUARIO") & " desde: " & filaBLOqUEADO("cbfecha"), MsgBoxStyle.Exclamation)
                Resultado = False
            Next
        Catch ex As Exception
            ' On failure the result is False, so the record is treated as locked.
            Resultado = False
            AlmacenarERROR("Incidencia-199-1", SQL & " " & ex.Message, "fCONTRATOS - COMPROBAR_CONTRATO_BLOQUEADO", False)
        End Try
        Return Resultado
    End Function

    Private Sub DesbloquearContrato()
        ' This removes every lock row for this contract number, whichever user wrote it, so it
        ' must run while L_ncontrato still holds that number.
        Dim sql As String = "DELETE FROM CONTRATOS_BLOQUEO WHERE ncontratobloqueado=@ncontrato"
        Try
            Dim cmd As New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@ncontrato", L_ncontrato)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            funcionesGenerales.AlmacenarERROR("Incidencia-199-2", sql & " " & ex.Message, "fCONTRATOS - DesbloquearContrato", False)
        End Try
    End Sub

    ''' <summary>
    ''' Vuelve a abrir el contrato en una ficha nueva leída de la base de datos y cierra ésta.
    ''' </summary>
    Private Sub RECARGAR_CONTRATO()
        ' The new form reads the contract from the database, so edits not yet saved don't carry
        ' over.
        Dim frm As New fCONTRATOS
        frm.MdiParent = variables.FORM_PRINCIPAL
        ' This form is closed before the new one is shown. Closing deletes the lock rows for
        ' L_ncontrato, and showing the new form inserts a fresh one for the same number, so the
        ' reverse order would leave the reopened contract unlocked. If MostrarContrato returns
        ' False, neither step happens and this form stays open.
        If frm.MostrarContrato("SELECT * FROM CONTRATOS WHERE NCONTRATO=" & CStr(L_ncontrato)) Then
            Close()
            frm.Show()
        End If
    End Sub

    ''' <summary>
    ''' Deja en pantalla una copia del expediente sin propietarios ni colegiados, que se guarda
    ''' como contrato nuevo.
    ''' </summary>
    Private Sub DuplicarContrato()
        If MsgBox("¿Desea duplicar el expediente actual?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            ' Unlocking comes before L_ncontrato is set to 0, because the delete matches on that
            ' number.
            DesbloquearContrato()
            L_RutaExpediente_Cloud = ""
            L_RutaExpediente_Desktop = ""
            L_Duplicado_nContratoOriginal = L_ncontrato
            L_ContratoVisado = False
            L_Duplicado = "Cod-Expediente Original: " & CodExpediente.Text
            ' From here on the form holds contract number 0, so later lock and unlock calls use 0.
            L_ncontrato = 0
            EsDigital = False
            Observaciones.Text = " Expediente duplicado. "
            lblImportacion.Visible = False
            ' Cuenca and Ciudad Real keep the Norma text; every other college clears it.
            Select Case UCase(variables.G_ProvinciaColegio)
                Case "CUENCA", "CIUDAD REAL"
                Case Else
                    Norma.Text = ""
            End Select
            cmdVisado.Visible = False
            lblVisado.Visible = False
            cmdEstadistica.Enabled = False
            cmdSociedad.Enabled = False
            Me.Text = "-------------- DUPLICANDO EXPEDIENTE -------------"
            lblmensajes.Visible = True
            lblmensajes.Text = "-------------- DUPLICANDO EXPEDIENTE -------------"
            ' WHERE 1=0 returns no rows, so both grids load empty.
            cargarGridPropietarios("SELECT CODPROPIETARIO,cif, nombre, municipio,Direccion,cp,provincia,PORCENTAJE from PROPIETARIOS,CONTRATADOPOR WHERE 1=0")
            cargarGridColegiados("   WHERE  1=0")
            NuevoContrato()
        End If
    End Sub

    ''' <summary>
    ''' Carpeta de un expediente digital: año del expediente \ colegiado \ nº de exportación \.
    ''' </summary>
    Private Function ASIGNAR_RUTA_CARPETAS(ByVal ContratoExportacion As Long) As String
        Dim codExpedienteLeido As String = Nothing
        Dim colegiadoOficial As String = Nothing
        Try
            ' This reads from variables.cnExtranet rather than cn. With several colegiados on the
            ' contract, each row overwrites the previous one, so the final row's values are used.
            Dim cmd As New SqlCommand("SELECT [CodExpediente],ccolegiadooficial FROM CONTRATOSCOLEGIADOS,colegiados,CONTRATOS WHERE cncontrato = ncontrato and colegiados.ccolegiado=cccolegiado and ncontrato=@ncontrato", variables.cnExtranet)
            cmd.Parameters.AddWithValue("@ncontrato", ContratoExportacion)
            Dim tabla As New DataTable
            tabla.Load(cmd.ExecuteReader())
            For Each fila As DataRow In tabla.Rows
                codExpedienteLeido = CStr(fila("CodExpediente"))
                colegiadoOficial = CStr(fila("ccolegiadooficial"))
            Next
        Catch ex As Exception
            AlmacenarERROR("Incidencia-199-3", ex.Message, "fCONTRATOS - ASIGNAR_RUTA_CARPETAS", False)
        End Try
        ' The first part takes 4 characters of CodExpediente starting at the 4th. If no row was
        ' read or the query failed, the missing parts come out empty, so contract 123 gives
        ' "\\123\".
        Return Mid(codExpedienteLeido, 4, 4) & "\" & colegiadoOficial & "\" & CStr(ContratoExportacion) & "\"
    End Function

    ''' <summary>
    ''' Rellena con los datos del contrato la copia de certificado_documentacion.docx que recibe
    ''' y la abre.
    ''' </summary>
    Private Sub LaRioja_Certificado_Documentacion_Word(ByVal nomfichero As String)
        Dim wrdAplicacion, wrdDocumento As Object
        Try
            wrdAplicacion = CreateObject("Word.Application")
            ' Word is driven through late binding on Object, so member names are resolved only at
            ' run time.
            wrdDocumento = wrdAplicacion.Documents.open(nomfichero)

            Dim cmd As New SqlCommand("SELECT codexpediente, codvisado, fechavisado, clasetrabajo, emplazamiento FROM contratos WHERE ncontrato=@ncontrato", cn)
            cmd.Parameters.AddWithValue("@ncontrato", L_ncontrato)
            Dim tabla As New DataTable
            tabla.Load(cmd.ExecuteReader())
            ' Each bookmark is written only if the template has it, so a template lacking one
            ' still gets the rest filled.
            For Each fila As DataRow In tabla.Rows
                If wrdDocumento.Bookmarks.Exists("expediente") = True Then wrdDocumento.Bookmarks.Item("expediente").Range.Text = "" & fila("codexpediente").ToString
                If wrdDocumento.Bookmarks.Exists("visado") = True Then wrdDocumento.Bookmarks.Item("visado").Range.Text = "" & fila("codvisado").ToString
                ' A NULL fechavisado leaves that bookmark untouched; dates are written as
                ' dd/MM/yyyy.
                If wrdDocumento.Bookmarks.Exists("fechavisado") = True And Not IsDBNull(fila("fechavisado")) Then wrdDocumento.Bookmarks.Item("fechavisado").Range.Text = Format(fila("fechavisado"), "dd/MM/yyyy")
                If wrdDocumento.Bookmarks.Exists("trabajo") = True Then wrdDocumento.Bookmarks.Item("trabajo").Range.Text = "" & fila("clasetrabajo").ToString
                If wrdDocumento.Bookmarks.Exists("emplazamiento") = True Then wrdDocumento.Bookmarks.Item("emplazamiento").Range.Text = "" & fila("emplazamiento").ToString
            Next
            ' These three bookmarks are filled after the loop and don't depend on the contract row
            ' being found.
            If wrdDocumento.Bookmarks.Exists("promotor") = True Then wrdDocumento.Bookmarks.Item("promotor").Range.Text = funcionesContratos.F_PROPIETARIOS_CONTRATO(L_ncontrato)
            If wrdDocumento.Bookmarks.Exists("colegiados") = True Then wrdDocumento.Bookmarks.Item("colegiados").Range.Text = funcionesContratos.F_COLEGIADOS_CONTRATO(L_ncontrato)
            If wrdDocumento.Bookmarks.Exists("fecha") = True Then wrdDocumento.Bookmarks.Item("fecha").Range.Text = G_FechaServidor_S_larga

            ' The document is saved and this Word instance is closed before Process.Start opens
            ' the file with its associated application.
            wrdDocumento.SaveAs()
            wrdDocumento.close()
            wrdAplicacion.quit()
            ' The movement is recorded only once the document has been saved; any earlier failure
            ' skips it.
            Agregar_Movimiento_Contrato("CERTIFICADO DOCUMENTACION", False)
            Process.Start(nomfichero)
        Catch ex As Exception
            ' Any failure, from starting Word to saving, ends here with the same message.
            MsgBox("No puede abrirse el fichero: " & nomfichero)
            AlmacenarERROR("Incidencia-357-2", ex.Message, "fCONTRATOS - LaRioja_Certificado_Documentacion_Word", False)
        End Try
    End Sub

End Class

' Generates the current file's Word letters and documents and opens the related registry, incident
' book, settlement and owner windows from the contracts form. It also deletes an unvisaed file
' that has no invoices and copies the CSV code to the clipboard. Every document handler resolves
' the destination in the same way. It starts from a new temporary-file path, and if the file has a
' route for the active mode (cloud when EsDigital, desktop otherwise), it switches to that route's
' "otros" subfolder, creating it when missing. Each generator returns a Boolean, and the handlers
' AND these so that one failed document suppresses the final success message.
Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Combines five Boolean results into the closing message. vContinuar and VImpresionAsturias
    ''' start False, so they stay False when their grid is empty. The labour-inspection and
    ''' architects-college flags start True, so branches that never print those letters do not block
    ''' success.
    ''' </summary>
    Private Sub RenunciasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RenunciasToolStripMenuItem.Click
        Dim vRutaFichero As String, vEscrito As String, vContinuar As Boolean, VImpresionAsturias As Boolean, VImpresionAsturiasAyto As Boolean, VImpresionAsturiasTrabajo As Boolean, VImpresionAsturiasColegioArquitectos As Boolean
        ' If the file has no route for the current mode, this temporary-file path is what every
        ' generator below receives.
        vRutaFichero = funcionesGenerales.NuevoFicheroTemporal("docx")
        vEscrito = ""
        VImpresionAsturiasTrabajo = True
        VImpresionAsturiasColegioArquitectos = True

        If EsDigital Then
            If L_RutaExpediente_Cloud <> "" Then
                vRutaFichero = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                ' The cloud branch tests the folder with a trailing backslash and the desktop
                ' branch without one. Both name the same directory, and both finish with a
                ' trailing backslash so that callees can append a file name.
                If Not System.IO.Directory.Exists(vRutaFichero & "\otros\") Then
                    System.IO.Directory.CreateDirectory(vRutaFichero & "\otros\")
                End If
                vRutaFichero = vRutaFichero & "\otros\"
            End If
        Else
            If L_RutaExpediente_Desktop <> "" Then
                vRutaFichero = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
                If Not System.IO.Directory.Exists(vRutaFichero & "\otros") Then
                    System.IO.Directory.CreateDirectory(vRutaFichero & "\otros")
                End If
                vRutaFichero = vRutaFichero & "\otros\"
            End If
        End If

        ' The "AS" prefix prints every letter through ImprimirRenunciaAsturias with a template
        ' name. Any other prefix uses a separate function per recipient type.
        Select Case G_ProvinciaColegio_Prefijo
            Case "AS"
                Dim vTodosPropietarios As String, vSeparadorPropietarios As String, vDatosPropietario As String
                vSeparadorPropietarios = ""

                If GridPropietarios.Rows.Count > 0 Then
                    ' Joins every owner name from column 2 with " y ". For example, owners "Ana"
                    ' and "Luis" give "Ana y Luis".
                    For vI As Integer = 1 To GridPropietarios.Rows.Count
                        vTodosPropietarios = vTodosPropietarios & vSeparadorPropietarios & GridPropietarios.Rows(vI - 1).Cells(2).Value
                        vSeparadorPropietarios = " y "
                    Next

                    For vI As Integer = 1 To GridPropietarios.Rows.Count
                        ' Builds one owner's address block. There is no space between the postcode
                        ' and the province, so postcode 12345 and province "X" give the last line
                        ' "(12345)X".
                        vDatosPropietario = "D/Dña " & GridPropietarios.Rows(vI - 1).Cells(2).Value
                        vDatosPropietario = vDatosPropietario & vbCrLf & GridPropietarios.Rows(vI - 1).Cells("DIRECCION").Value
                        vDatosPropietario = vDatosPropietario & vbCrLf & GridPropietarios.Rows(vI - 1).Cells("municipio").Value
                        vDatosPropietario = vDatosPropietario & vbCrLf & "(" & GridPropietarios.Rows(vI - 1).Cells("cp").Value & ")" & GridPropietarios.Rows(vI - 1).Cells("PROVINCIA").Value
                        ' vTodosPropietarios already holds every owner's name, so each letter
                        ' carries all of them. A failed letter for any owner clears vContinuar.
                        vContinuar = ImprimirRenunciaAsturias(vRutaFichero, "RenunciaCliente", vTodosPropietarios, CStr(vI), vDatosPropietario) And (vI = 1 OrElse vContinuar)
                    Next
                End If

                VImpresionAsturias = True '<-- Se fuerza a true al no haber renuncia de colegiados
                ' The three authority letters take the joined owner names with an empty index and
                ' address. With no owners, vTodosPropietarios was never assigned and is passed as
                ' Nothing.
                VImpresionAsturiasAyto = ImprimirRenunciaAsturias(vRutaFichero, "RenunciaAyto", vTodosPropietarios, "", "")
                VImpresionAsturiasTrabajo = ImprimirRenunciaAsturias(vRutaFichero, "RenunciaTrabajo", vTodosPropietarios, "", "")
                VImpresionAsturiasColegioArquitectos = ImprimirRenunciaAsturias(vRutaFichero, "RenunciaColegioArquitectos", vTodosPropietarios, "", "")
            Case Else
                If GridPropietarios.Rows.Count > 0 Then
                    For vI As Integer = 1 To GridPropietarios.Rows.Count
                        ' Address block from columns 2, 4, "(5) 3" and 6, in that order, each on
                        ' its own line.
                        vEscrito = GridPropietarios.Rows(vI - 1).Cells(2).Value & vbCrLf & GridPropietarios.Rows(vI - 1).Cells(4).Value & vbCrLf & "(" & GridPropietarios.Rows(vI - 1).Cells(5).Value & ") " & GridPropietarios.Rows(vI - 1).Cells(3).Value & vbCrLf & GridPropietarios.Rows(vI - 1).Cells(6).Value
                        ' The print call is the left operand of a non-short-circuit And, so it
                        ' runs for every row even after a failure. The OrElse ignores the unset
                        ' value on the first row. Results True, False, True therefore give True,
                        ' False, False.
                        vContinuar = ImprimirRenunciaPromotor(vRutaFichero, vI, vEscrito, "RENUNCIA") And (vI = 1 OrElse vContinuar)
                    Next
                Else
                    ' With no owners only this warning is shown, and vContinuar keeps its False
                    ' default, so the success message is never shown.
                    MsgBox("El expediente " & CodExpediente.Text & ", no contiene promotores para poder realizar el documento de renuncia", MsgBoxStyle.Exclamation, "Renuncia")
                End If

                If GridColegiados.Rows.Count > 0 Then
                    For vI As Integer = 1 To GridColegiados.Rows.Count
                        vEscrito = GridColegiados.Rows(vI - 1).Cells(2).Value
                        ' One letter per colegiado, identified by its 1-based row index. Its
                        ' combined result is kept in VImpresionAsturias using the same
                        ' accumulation as the owner loop.
                        VImpresionAsturias = ImprimirRenunciaColegiado(vRutaFichero, vI, "RENUNCIA") And (vI = 1 OrElse VImpresionAsturias)
                    Next
                Else
                    MsgBox("El expediente " & CodExpediente.Text & ", no contiene colegiados para poder realizar el documento de renuncia", MsgBoxStyle.Exclamation, "Renuncia")
                End If

                ' The town-hall letter is printed once, whatever the grid contents.
                VImpresionAsturiasAyto = ImprimirRenunciaAyto(vRutaFichero, "RENUNCIA")

                ' Only these three provinces get a labour-inspection letter. CACERES passes an
                ' empty recipient text, and the other two pass a recipient address block. Any
                ' other province keeps the initial True.
                Select Case UCase(G_ProvinciaColegio)
                    Case "CACERES"
                        VImpresionAsturiasTrabajo = ImprimirRenunciaInspeccionTrabajo(vRutaFichero, 1, "", "RENUNCIA")
                    Case "BADAJOZ"
                        VImpresionAsturiasTrabajo = ImprimirRenunciaInspeccionTrabajo(vRutaFichero, 1, "INSPECCION DE TRABAJO " & vbCrLf & " BADAJOZ ", "RENUNCIA")
                    Case "LEON"
                        VImpresionAsturiasTrabajo = ImprimirRenunciaInspeccionTrabajo(vRutaFichero, 1, "INSPECCIÓN PROVINCIAL DE TRABAJO" & vbCrLf & "GRAN VIA DE SAN MARCOS, 27" & vbCrLf & "24001 LEON", "RENUNCIA")
                End Select

                ' Only LEON prints the architects-college letter. Every other province keeps the
                ' True set at the start.
                Select Case UCase(G_ProvinciaColegio)
                    Case "LEON"
                        VImpresionAsturiasColegioArquitectos = ImprimirRenunciaColegioArquitectos(vRutaFichero)
                End Select
        End Select

        ' All five flags must be True. Otherwise this handler ends without any summary message.
        If vContinuar And VImpresionAsturias And VImpresionAsturiasAyto And VImpresionAsturiasTrabajo And VImpresionAsturiasColegioArquitectos Then
            MsgBox("Cartas de renuncia generadas correctamente", MsgBoxStyle.Information, "Renuncias")
        End If
    End Sub

    ''' <summary>
    ''' Opens the general registry in incoming mode, filtered on RECodExpediente. Single quotes in
    ''' the code are doubled so that it fits inside the SQL string literal.
    ''' </summary>
    Private Sub RegistroEntradasCOAATToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RegistroEntradasCOAATToolStripMenuItem.Click
        Dim ObjRegistros As New frm_registros_generales("Entrada", " WHERE RECodExpediente='" & Replace(L_codExpediente, "'", "''") & "'")
        ' Characters 8–12 and 3–6 of the code fill the two contract boxes. For a code
        ' "XX2019-00045" that gives "00045" and "2019".
        ObjRegistros.TB_NContrato2.Text = Mid(L_codExpediente, 8, 5)
        ObjRegistros.TB_NContrato1.Text = Mid(L_codExpediente, 3, 4)
        ObjRegistros.CB_Departamento.Text = "Visados"
        ObjRegistros.txt_datos2.Text = "Contrato " & L_codExpediente
        ObjRegistros.Bloqueo_Busqueda = True
        ' These two fields are set after Show, so they are assigned after the form's Load handler
        ' has run on its first display.
        ObjRegistros.Show()
        ObjRegistros.Otros.Text = "Nº Expediente"
        ObjRegistros.TB_Otros.Text = L_codExpediente
    End Sub

    Private Sub RegistroSalidasCOAATToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RegistroSalidasCOAATToolStripMenuItem.Click
        ' Same as the incoming registry, but in outgoing mode and filtered on RSCodExpediente.
        Dim ObjRegistros As New frm_registros_generales("Salida", " WHERE RSCodExpediente='" & Replace(L_codExpediente, "'", "''") & "'")
        ObjRegistros.TB_NContrato2.Text = Mid(L_codExpediente, 8, 5)
        ObjRegistros.TB_NContrato1.Text = Mid(L_codExpediente, 3, 4)
        ObjRegistros.CB_Departamento.Text = "Visados"
        ObjRegistros.txt_datos2.Text = "Contrato " & L_codExpediente
        ObjRegistros.Bloqueo_Busqueda = True
        ObjRegistros.Show()
        ObjRegistros.Otros.Text = "Nº Expediente"
        ObjRegistros.TB_Otros.Text = L_codExpediente
    End Sub

    Private Sub LibroDeIncidenciasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LibroDeIncidenciasToolStripMenuItem.Click
        ' Opens the incident book modally with this form's contract identifiers and a reference
        ' back to this form.
        Dim vCOAATLibroIncidenciasVar As New C_LibroIncidencias
        vCOAATLibroIncidenciasVar.L_cncontratoexportacion = L_cncontratoexportacion
        vCOAATLibroIncidenciasVar.L_ncontrato = L_ncontrato
        vCOAATLibroIncidenciasVar.LblMensajes.Visible = False
        vCOAATLibroIncidenciasVar.formcontratos = Me
        vCOAATLibroIncidenciasVar.ShowDialog()
    End Sub

    ''' <summary>
    ''' Deletion needs three conditions: an empty visa code, user confirmation and no linked
    ''' invoices.
    ''' </summary>
    Private Sub DESVisarExpedienteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DESVisarExpedienteToolStripMenuItem.Click
        Dim vHon As Long : vHon = 0
        If Trim(CodVisado.Text) = "" Then
            If MsgBoxResult.Ok = MsgBox("¡Atención!" & vbCrLf & "¿Esta Seguro de eliminar el expediente actual: " & L_codExpediente & "?" & vbCrLf & "Pulse Aceptar para eliminar", MsgBoxStyle.OkCancel) Then

                'Comprobar si tiene facturas
                vHon = vHon + LanzarSQL_Long("select count(numfact) from FACTVARIOSCUOTA2017 where numcontrato=" & L_ncontrato, "cn")
                ' Adds up invoice counts for this contract across six tables: two years each of
                ' FACTVARIOSCUOTA, FACTliquidacion and FACTMUSAAT. Counts 0, 0, 1, 0, 0, 0 give 1,
                ' which blocks deletion.
                vHon = vHon + LanzarSQL_Long("select count(numfact) from FACTVARIOSCUOTA2018 where numcontrato=" & L_ncontrato, "cn")
                vHon = vHon + LanzarSQL_Long("select count(FLCLAVE) from FACTliquidacion2017 where flnumcontrato=" & L_ncontrato, "cn")
                vHon = vHon + LanzarSQL_Long("select count(FLCLAVE) from FACTliquidacion2018 where flnumcontrato=" & L_ncontrato, "cn")
                vHon = vHon + LanzarSQL_Long("select count(numfact) from FACTMUSAAT2017 where numcontrato=" & L_ncontrato, "cn")
                vHon = vHon + LanzarSQL_Long("select count(numfact) from FACTMUSAAT2018 where numcontrato=" & L_ncontrato, "cn")

                If vHon = 0 Then
                    ' Deletes the file, logs the movement under L_codExpediente, and only then
                    ' closes the form.
                    cont_funciones.Eliminar_Expediente_Completo(L_ncontrato)
                    Agregar_Movimiento_Contrato("Expediente Eliminado Voluntariamente", True, L_codExpediente)
                    Me.Close()
                Else
                    MsgBox("¡¡¡¡Existen facturas vinculadas al contrato, este no puede ser eliminado!!!", MsgBoxStyle.Exclamation)
                End If
            End If
        Else
            MsgBox("¡¡¡¡Un expediente Visado no puede ser ya eliminado!!!", MsgBoxStyle.Exclamation)
        End If

    End Sub
    ''' <summary>
    ''' Opens settlements only when C_GestionCobro is checked and Almacenar() succeeds. If storing
    ''' fails, nothing opens and no message is shown here.
    ''' </summary>
    Private Sub Sub_cmdLiquidaciones(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLiquidaciones.Click
        Dim vLiquidaciones As C_LIQUIDACIONES
        If C_GestionCobro.Checked Then
            If Almacenar() Then
                vLiquidaciones = New C_LIQUIDACIONES
                vLiquidaciones.FormContrato = Me
                vLiquidaciones.lblExpediente.Text = L_codExpediente
                vLiquidaciones.L_ncontrato = L_ncontrato
                vLiquidaciones.L_Honorarios = HonorariosPropiedad.Text
                vLiquidaciones.l_ContratoAnteriorPrograma = l_ContratoAnteriorPrograma

                ' Passes the file's root folder without the "otros" subfolder, and does not check
                ' that it exists.
                If EsDigital Then
                    vLiquidaciones.L_RutaCarpeta = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                Else
                    vLiquidaciones.L_RutaCarpeta = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
                End If

                vLiquidaciones.ShowDialog()
            End If
        Else
            MsgBox("Debe activar Gestión de Cobro")
        End If
    End Sub

#Region " - MDI PROPIETARIO - @20150427 "

    Private Sub gridClientes_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridClientes.CellContentClick

    End Sub

    Private Sub gridClientes_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridClientes.CellDoubleClick

        ' A negative row index means the header row, which has no owner to open.
        If e.RowIndex < 0 Then Exit Sub
        Dim vPropietariosFrm As New fpropietarios

        ' The owner form opens as an MDI child of the main form and loads the record whose
        ' codpropietario equals this row's CCODPROPIETARIO cell.
        vPropietariosFrm.MdiParent = FORM_PRINCIPAL


        vPropietariosFrm.MostrarPropietario("Select * from PROPIETARIOS WHERE codpropietario=" & gridClientes.Rows(e.RowIndex).Cells("CCODPROPIETARIO").Value)
        vPropietariosFrm.Show()

    End Sub

#End Region

    Private Sub MenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub

    Private Sub AlmacenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AlmacenToolStripMenuItem.Click
        Almacen.ShowDialog()
    End Sub

#Region " _ccodigoCSV_Click _ccodigoCSV_dobleClick"

    Private Sub ccodigoCSV_Click(sender As Object, e As EventArgs) Handles ccodigoCSV.Click
        Dim vccodigoCSV As String
        vccodigoCSV = ccodigoCSV.Text
        ' Right returns the whole text when it is shorter than 16 characters. An empty result is
        ' skipped because Clipboard.SetText rejects an empty string.
        vccodigoCSV = Microsoft.VisualBasic.Right(vccodigoCSV, 16)
        If vccodigoCSV <> "" Then Clipboard.SetText(vccodigoCSV)

    End Sub

    Private Sub ccodigoCSV_dobleClick(sender As Object, e As EventArgs) Handles ccodigoCSV.DoubleClick
        Dim vccodigoCSV As String
        vccodigoCSV = ccodigoCSV.Text
        ' Double-click repeats the single-click copy of the last 16 characters.
        vccodigoCSV = Microsoft.VisualBasic.Right(vccodigoCSV, 16)
        If vccodigoCSV <> "" Then Clipboard.SetText(vccodigoCSV)
    End Sub
#End Region


    Private Sub SolicitudHabilitaciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SolicitudHabilitaciónToolStripMenuItem.Click
        Dim vRutaFichero As String, vContinuar As Boolean
        Try

            ' Same destination resolution as the letters above. Any exception is logged as
            ' Incidencia-206 instead of being raised.
            vRutaFichero = funcionesGenerales.NuevoFicheroTemporal("doc")
            If EsDigital Then
                If L_RutaExpediente_Cloud <> "" Then
                    vRutaFichero = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                    If Not System.IO.Directory.Exists(vRutaFichero & "\otros\") Then
                        System.IO.Directory.CreateDirectory(vRutaFichero & "\otros\")
                    End If
                    vRutaFichero = vRutaFichero & "\otros\"
                End If
            Else
                If L_RutaExpediente_Desktop <> "" Then
                    vRutaFichero = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
                    If Not System.IO.Directory.Exists(vRutaFichero & "\otros") Then
                        System.IO.Directory.CreateDirectory(vRutaFichero & "\otros")
                    End If
                    vRutaFichero = vRutaFichero & "\otros\"
                End If
            End If

            vContinuar = imprimirSolicitudHabilitacion(vRutaFichero)

            If vContinuar Then
                MsgBox("Solicitud de habilitación generada correctamente", MsgBoxStyle.Information, "Solicitud")
            End If


        Catch ex As Exception
            AlmacenarERROR("Incidencia-206", ex.Message, "fContratos - SolicitudHabilitaciónToolStripMenuItem_Click", False)
        End Try


    End Sub

#Region " - Solicitud de habilitación - "
    ''' <summary>
    ''' Copies the Word template into the destination folder, then opens the copy through late-bound
    ''' Word automation. It fills bookmarks from the form, saves, closes and quits Word. It returns
    ''' False if anything inside the Try fails.
    ''' </summary>
    Private Function imprimirSolicitudHabilitacion(vRutaFichero As String) As Boolean

        Dim word As Object, doc As Object, vContinuar As Boolean = True

        vRutaFichero = vRutaFichero & "SolicitudHabilitacion.doc"

        ' The copy runs outside the Try, so a missing template raises to the calling handler's
        ' Catch rather than to this function's.
        FileCopy(G_PathReportsNET & "SolicitudHabilitacion.doc", vRutaFichero)

        Try
            Dim vDireccionMunicipio As String, CnewDireccion2 As String, vDato As String
            Dim vDatospropietarios As String, vSeparador As String, vArquitecto As String
            Dim vDt As New DataTable


            '-------------------
            'Datos del Proyecto
            '-------------------
            vDireccionMunicipio = ""
            CnewDireccion2 = ""
            vDato = ""
            vDatospropietarios = ""

            vSeparador = ""

            word = CreateObject("Word.Application")
            doc = word.Documents.open(vRutaFichero)
            ' Empty fields leave their separators behind, and Trim at the bookmark only strips the
            ' ends. Via "C/", street "Mayor" and number "5" with nothing else give "C/ Mayor, 5
            ' -".
            CnewDireccion2 = CnewVia.Text & " " & CnewDireccion.Text & ", " & CnewNumero.Text & " " & CnewPiso.Text & "-" & CnewPuerta.Text & " " & CnewPortal.Text & " " & CnewEscalera.Text
            ' Produces text of the form " de Town (postcode) - Province", which is appended after
            ' the trimmed street address.
            vDireccionMunicipio = " de " & Municipio.Text & " (" & CodPos.Text & ") - " & Provincia.Text
            vSeparador = ""
            If GridPropietarios.Rows.Count > 0 Then
                For VGP As Integer = 1 To GridPropietarios.Rows.Count
                    ' Owner names are trimmed and joined with " y ", the same format as the
                    ' renunciation letters.
                    vDatospropietarios = vDatospropietarios & (vSeparador + Trim(GridPropietarios.Rows(VGP - 1).Cells(2).Value))
                    vSeparador = " y "
                Next
            End If

            With doc
                ' Assigning a bookmark's Range.Text replaces its contents. Each bookmark name must
                ' exist in the template, or the lookup throws into the Catch.
                .Bookmarks.Item("obra").Range.Text = Trim(ClaseTrabajo.Text)
                .Bookmarks.Item("emplazamiento").Range.Text = Trim(CnewDireccion2) & vDireccionMunicipio
                .Bookmarks.Item("localidad").Range.Text = Municipio.Text
                .Bookmarks.Item("propietario").Range.Text = vDatospropietarios
                .Bookmarks.Item("expediente").Range.Text = CodExpediente.Text

                ' Builds "first name surnames" through the agent helpers. If both come back empty,
                ' the raw AutorArquitecto text is used instead.
                vArquitecto = Trim(funcionesAgentes.SacarNombre(AutorArquitecto.Text) & " " & funcionesAgentes.SacarApellidos(AutorArquitecto.Text))
                If vArquitecto = "" Then
                    vArquitecto = AutorArquitecto.Text
                End If

                .Bookmarks.Item("arquitecto").Range.Text = vArquitecto

                ' The date line reads as the college province, a comma, and the server's long
                ' date.
                .Bookmarks.Item("fecha").Range.Text = G_ProvinciaColegio & ", " & G_FechaServidor_S_larga
                .SaveAs()
                .close()
            End With

            word.quit()

        Catch ex As Exception
            ' Whichever step failed, the message names the template path. The error is logged, the
            ' result becomes False, and Word is handed to CerrarWord.
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "SolicitudHabilitacion.doc")
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - imprimirSolicitudHabilitacion", False)
            vContinuar = False
            CerrarWord(word)
        End Try

        Return vContinuar

    End Function
#End Region

#Region " - Inicio de obras - "

    Private Sub EscritoInicioDeObrasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EscritoInicioDeObrasToolStripMenuItem.Click

        Dim vContinuar As Boolean
        Dim vRutaFichero As String

        Try

            ' Same destination resolution as the other generators. Any exception is logged instead
            ' of raised.
            vRutaFichero = funcionesGenerales.NuevoFicheroTemporal("doc")
            If EsDigital Then
                If L_RutaExpediente_Cloud <> "" Then
                    vRutaFichero = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                    If Not System.IO.Directory.Exists(vRutaFichero & "\otros\") Then
                        System.IO.Directory.CreateDirectory(vRutaFichero & "\otros\")
                    End If
                    vRutaFichero = vRutaFichero & "\otros\"
                End If
            Else
                If L_RutaExpediente_Desktop <> "" Then
                    vRutaFichero = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
                    If Not System.IO.Directory.Exists(vRutaFichero & "\otros") Then
                        System.IO.Directory.CreateDirectory(vRutaFichero & "\otros")
                    End If
                    vRutaFichero = vRutaFichero & "\otros\"
                End If
            End If

            If GridColegiados.Rows.Count > 0 Then
                For vI As Integer = 1 To GridColegiados.Rows.Count
                    ' A failure for any colegiado suppresses the success message.
                    vContinuar = imprimirInicioObras(vRutaFichero, vI) And (vI = 1 OrElse vContinuar)
                Next
            Else
                ' With no colegiados, vContinuar keeps its False default, so only this warning
                ' appears.
                MsgBox("El expediente " & CodExpediente.Text & ", no contiene colegiados para poder realizar el documento", MsgBoxStyle.Exclamation, "Inicio Obras")
            End If

            If vContinuar Then
                MsgBox("Inicio de obras generado correctamente", MsgBoxStyle.Information, "Solicitud")
            End If

        Catch ex As Exception
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - InicioObrasToolStripMenuItem_Click", False)
        End Try


    End Sub


#End Region


End Class

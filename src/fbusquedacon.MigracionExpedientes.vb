' Backs a contract search form. On load it fills the year boxes, the field-choice combos, the
' state filter and the checked list of result columns from Aux_Busqueda_Contratos, and adds extra
' states and menu items depending on the college province. Pressing search first runs
' MigrarEXPEDIENTESdigitales, which copies pending work read over cnExtranet into contratos on cn,
' then calls BuscarRegistros, so the results include anything just imported. The moment of the
' last migration is shared through the FechaUltimaMigraciongalvaTorCloud row of Variables.
' AlmacenarTiempoConsultas appends a text record of a query to the file at G_PathAccesos.
Imports System.Data
Imports System.Data.SqlClient
Imports System
Imports ClosedXML

Partial Class fbusquedacon
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Releases the global handle once the form closes, so that variable no longer refers to this
    ''' closed form.
    ''' </summary>
    Private Sub fbusquedacon_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Public_form_fBusquedasContratos = Nothing
    End Sub

    Private Sub fbusquedacon_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strSQL As String

        ' All four number boxes start with the server's year, not the local clock's; a server date
        ' in 2024 puts 2024 in each.
        TNumContrato1.Text = Year(G_FechaServidor_S)
        TnumVisado1.Text = Year(G_FechaServidor_S)
        TNumObra1.Text = Year(G_FechaServidor_S)
        TNumDigital1.Text = Year(G_FechaServidor_S)

        chk20.Checked = False


        ' TabPage3 is removed at load, so it is never shown.
        TabControl1.TabPages.Remove(TabPage3)
        ' The same strSQL fills all six combos, so each offers the same alphabetical field list.
        ' Each default is then the row whose ORDEN equals that combo's index, 0 to 5.
        strSQL = "Select NombreCampoRetocado from Aux_Busqueda_Contratos ORDER BY NombreCampoRetocado"
        Call RellenarCombo(strSQL, cbo_busqueda0, "cn")
        cbo_busqueda0.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Contratos WHERE ORDEN=0", "cn")

        Call RellenarCombo(strSQL, cbo_busqueda1, "cn")

        cbo_busqueda1.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Contratos WHERE ORDEN=1", "cn")
        Call RellenarCombo(strSQL, cbo_busqueda2, "cn")
        cbo_busqueda2.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Contratos WHERE ORDEN=2", "cn")
        Call RellenarCombo(strSQL, cbo_busqueda3, "cn")
        cbo_busqueda3.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Contratos WHERE ORDEN=3", "cn")
        Call RellenarCombo(strSQL, cbo_busqueda4, "cn")
        cbo_busqueda4.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Contratos WHERE ORDEN=4", "cn")
        Call RellenarCombo(strSQL, cbo_busqueda5, "cn")
        cbo_busqueda5.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Contratos WHERE ORDEN=5", "cn")

        LlenarCombo_de_EstadoColegial(cmbEstados)
        cmbEstados.Items.Add("TODOS")

        Select Case G_ProvinciaColegio_Prefijo
            Case "TE"
                cmbEstados.Items.Add("ALTA+ANEX+CORREG+RECEP+VIS_PEND+LIE+LOE")
            Case Else
                cmbEstados.Items.Add("ANEX+CORREG+RECEP+VIS_PEND")
        End Select


        cmbEstados.Text = "TODOS"

        '--- FILTRO Colegio--
        PunteoDeFACTURACIÓNPDFToolStripMenuItem.Visible = False
        ' Both menu items are hidden first. Only Ciudad Real turns its item back on; the
        ' facturación item stays hidden for every province handled here.
        FinalesDeObraLlevadosAlColegioDeArquitectosToolStripMenuItem.Visible = False

        ' UCase makes the province match case-insensitive. Provinces not listed add nothing beyond
        ' the entries above.
        Select Case UCase(G_ProvinciaColegio)
            Case "ALBACETE"
                cmbEstados.Items.Add("LIE - LIBRO INCIDENCIAS")
                cmbEstados.Items.Add("LOE - LIBRO ORDENES")
            Case "CIUDAD REAL"
                FinalesDeObraLlevadosAlColegioDeArquitectosToolStripMenuItem.Visible = True
            Case "TENERIFE"
                cmbEstados.Items.Add("VISADOR-Ok (ORD MODIFICACION)")
                cmbEstados.Items.Add("LIE - LIBRO INCIDENCIAS")
                cmbEstados.Items.Add("LOE - LIBRO ORDENES")

        End Select


        ' Reads every column, because the list needs both NombreCampoRetocado and NombreCampoReal.
        CargarCheckedListBox_CONTRATOS("SELECT * FROM Aux_Busqueda_contratos ORDER BY NombreCampoRetocado", CheckedListBusqueda)


    End Sub

    ''' <summary>
    ''' Names containing FACTUR are left out entirely. The rest are added, and ticked unless the
    ''' display name contains OBSERVACIONES or the real name contains MOV_FECHA or "--", in which
    ''' case they are added unticked. On an exception the error is logged.
    ''' </summary>
    Private Sub CargarCheckedListBox_CONTRATOS(query As String, chkList As CheckedListBox)
        Dim dt As New DataTable
        Try
            Dim cmd As New SqlCommand(query, cn)
            Dim exe As SqlDataReader = cmd.ExecuteReader
            dt.Load(exe)
            ' x advances only when an item is added, so it stays equal to the new item's index.
            ' For rows A, FACTURA, B, item A gets 0 and B gets 1.
            Dim x As Integer = 0
            chkList.Visible = True
            chkList.Items.Clear()

            Dim Nombre, NombreReal As String
            Dim item As Boolean
            Dim item2 As Boolean
            For Each dr As DataRow In dt.Rows
                ' Upper case is used only for matching. The item added keeps the original case of
                ' the column.
                Nombre = UCase(dr("NombreCampoRetocado"))
                NombreReal = UCase(dr("NombreCampoReal"))
                item = True
                item2 = True
                If Nombre.IndexOf("FACTUR") >= 0 Then item = False
                If Nombre.IndexOf("OBSERVACIONES") >= 0 Then item2 = False
                If NombreReal.IndexOf("MOV_FECHA") >= 0 Then item2 = False
                If NombreReal.IndexOf("--") >= 0 Then item2 = False

                If item = True Then
                    chkList.Items.Add(dr("NombreCampoRetocado"))
                    If item2 = True Then
                        chkList.SetItemChecked(x, True)
                    End If

                    x += 1
                End If

            Next
            dt = Nothing
            cmd = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-18-2", "Error cargando checkedlistBox: " & Err.Description, "CargarListbox Talrefen", False)

        End Try
    End Sub

    ''' <summary>
    ''' Appends one block per query to the text file at G_PathAccesos, using file number 10. A
    ''' campo/valor pair is written only when its value is non-empty. Errors are logged, not raised.
    ''' </summary>
    Public Sub AlmacenarTiempoConsultas(campo1 As String, valor1 As String, campo2 As String, valor2 As String, campo3 As String, valor3 As String, tiempo As String, nexp As String, ultimos As String)
        Try
            FileOpen(10, G_PathAccesos, OpenMode.Append)

            PrintLine(10, "--------------------------------------------------------------- ")
            PrintLine(10, "CONSULTA: " & Now.ToString & "     USUARIO:" & G_Usuario_Nombre)

            If IsNumeric(ultimos) Then PrintLine(10, vbTab & "Últimos -------------> " & ultimos)

            If valor1 <> "" Then
                PrintLine(10, "         - Campo Consulta --------> " & campo1)
                PrintLine(10, "             Valor introducido ---> " & valor1)
            End If

            If valor2 <> "" Then
                PrintLine(10, "         - Campo Consulta --------> " & campo2)
                PrintLine(10, "             Valor introducido ---> " & valor2)
            End If

            If valor3 <> "" Then
                PrintLine(10, "         - Campo Consulta --------> " & campo3)
                PrintLine(10, "             Valor introducido ---> " & valor3)
            End If

            ' tiempo is written as received, followed by "s".
            PrintLine(10, vbTab & "Tiempo --------------> " & tiempo & "s")
            PrintLine(10, vbTab & "Num Exp -------------> " & nexp)

            FileClose(10)



        Catch ex As Exception
            AlmacenarERROR("Incidencia-xxx", ex.Message, "Estadísticas busquedacon", False)
        End Try

    End Sub
    Private Sub cmd_buscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_buscar.Click
        ' Control points are logged before the migration, between the migration and the search,
        ' and after the search, so the log shows at which stage a run stopped.
        AlmacenarPuntoControl("PC-2-A1", "BusquedaContrato")
        MigrarEXPEDIENTESdigitales()
        AlmacenarPuntoControl("PC-2-B1", "BusquedaContrato")
        BuscarRegistros()
        AlmacenarPuntoControl("PC-2-C1", "BusquedaContrato")
    End Sub
    ''' <summary>
    ''' Runs three import passes: new contracts, annexes, and electronic incident and order books.
    ''' It counts successful transfers and shows one summary message if any occurred. When ten
    ''' minutes or less have passed since the stored time, it only shows the last check time.
    ''' </summary>
    Private Sub MigrarEXPEDIENTESdigitales()
        Dim cmd As New SqlCommand
        Dim ds As New DataTable
        Dim contador As Integer
        Dim tAcumulado As String = ""
        Dim strSQL As String

        Me.Cursor = Cursors.WaitCursor
        contador = 0

        Try
            Dim FechaUltimaMigraciongalvaTor As String = LanzarSQL_String("Select vvalorf from Variables where vnombre='FechaUltimaMigraciongalvaTorCloud'", "cn")
            ' Implicit conversion of the stored text. A value that cannot convert throws, lands in
            ' the catch and skips the whole migration.
            Dim FechaUltimaMigraciongalvaTorDT As DateTime = FechaUltimaMigraciongalvaTor
            Dim FechaActual As DateTime = Now()
            lblMensajes.Text = "Última comprobación galvaTorCloud " & FechaUltimaMigraciongalvaTorDT.ToShortTimeString
            lblMensajes.Visible = True

            ' DateDiff with "n" counts whole minutes. With a last run at 10:00, now 10:11 gives 11
            ' and runs, while 10:10 gives 10 and skips.
            If DateDiff("n", FechaUltimaMigraciongalvaTorDT, FechaActual) > 10 Then  '' Si pasaron más de 10 minutos desde la última migración, traspasar los contratos nuevos
                '+----------------------------- CONTRATOS -----------------------------------------------
                '-- Traspasamos los nuevos para que estén en el momento que se descarga el auto
                Dim MomentoUltimaComprobacion As DateTime
                ' The new check time is saved before any pass starts. Another search within ten
                ' minutes therefore skips, even if this run fails partway.
                MomentoUltimaComprobacion = DateTime.Now
                Dim MomentoUltimaComprobacionSTR As String = MomentoUltimaComprobacion.ToString("yyyy-MM-dd HH:mm:ss")
                LanzarSQL("UPDATE variables SET VvalorF='" & MomentoUltimaComprobacionSTR & "' where vnombre='FechaUltimaMigraciongalvaTorCloud'", "cn")

                ' Only contracts with ESTADO=1 and CEstadoExportacion=0 are candidates, taken in
                ' CODEXPEDIENTE order. Each True from Traspasar_Contrato_V2 counts one.
                strSQL = "SELECT * FROM CONTRATOS WHERE ESTADO=1 AND CEstadoExportacion=0 ORDER BY CODEXPEDIENTE"
                cmd = New SqlCommand(strSQL, cnExtranet)
                ds = New DataTable
                ds.Load(cmd.ExecuteReader())
                For Each dr As DataRow In ds.Rows
                    If Traspasar_Contrato_V2(dr) = True Then
                        contador = contador + 1
                    End If
                Next
                ds = Nothing
                cmd = Nothing

                ' A count of 1 gets the singular wording; a larger count is written as a number.
                If contador > 0 Then
                    If contador = 1 Then
                        tAcumulado = tAcumulado & vbCrLf & "Un expediente importado "
                    End If
                    If contador > 1 Then
                        tAcumulado = tAcumulado & vbCrLf & contador & " expedientes importados "
                    End If
                End If

                ' Reset so the annex count does not include the contracts.
                contador = 0
                '+----------------------------- ANEXOS -----------------------------------------------
                strSQL = "Select * from vAnexos where titulo='ANEXO' and estado=0"
                ds = New DataTable
                cmd = New SqlCommand(strSQL, cnExtranet)
                ds.Load(cmd.ExecuteReader())
                For Each dr As DataRow In ds.Rows
                    If Traspasar_ANEXOS_V1(dr) = True Then contador = contador + 1
                Next
                ds = Nothing
                cmd = Nothing

                If contador > 0 Then
                    If contador = 1 Then
                        tAcumulado = tAcumulado & vbCrLf & "Un nuevo Anexo importado"
                    End If
                    If contador > 1 Then
                        tAcumulado = tAcumulado & vbCrLf & contador & " anexos importados "
                    End If
                End If

                contador = 0

                ' Both accented and unaccented spellings of each title are matched. Successes are
                ' counted separately into LIE and LOE.
                strSQL = "Select * from vAnexos where (titulo='LIBRO INCIDENCIAS ELECTRONICO' OR titulo='LIBRO ORDENES ELECTRONICO' OR titulo='LIBRO INCIDENCIAS ELECTRÓNICO' OR titulo='LIBRO ÓRDENES ELECTRÓNICO') and estado=0"
                Dim LIE As String = 0
                Dim LOE As String = 0
                ds = New DataTable
                cmd = New SqlCommand(strSQL, cnExtranet)
                ds.Load(cmd.ExecuteReader())
                For Each dr As DataRow In ds.Rows
                    If Traspasar_LIE_LOE(dr) = True Then
                        ' UCase lets mixed-case titles match the upper-case cases.
                        Select Case UCase(dr("TITULO"))
                            Case "LIBRO INCIDENCIAS ELECTRÓNICO", "LIBRO INCIDENCIAS ELECTRONICO"
                                LIE = LIE + 1
                            Case "LIBRO ÓRDENES ELECTRÓNICO", "LIBRO ORDENES ELECTRONICO"
                                LOE = LOE + 1
                        End Select

                    End If
                Next
                ds = Nothing
                cmd = Nothing

                If LIE > 0 Then
                    If LIE = 1 Then tAcumulado = tAcumulado & vbCrLf & "Un nuevo LIBRO INCIDENCIAS Solicitado"
                    If LIE > 1 Then tAcumulado = tAcumulado & vbCrLf & LIE & " LIBROS de INCIDENCIAS Solicitados"
                End If
                If LOE > 0 Then
                    If LOE = 1 Then tAcumulado = tAcumulado & vbCrLf & "Un nuevo LIBRO ORDENES Solicitado"
                    If LOE > 1 Then tAcumulado = tAcumulado & vbCrLf & LOE & " LIBRO de ORDENES Solicitados"
                End If

                lblMensajes.Text = "Última comprobación galvaTorCloud " & Now.ToShortTimeString
                lblMensajes.Visible = True
                ' Restored before the message box, so the wait cursor is not shown while the box
                ' is open.
                Me.Cursor = Cursors.Default

                If tAcumulado <> "" Then
                    MsgBox(tAcumulado, vbInformation)
                End If


            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-158", ex.Message, "MigrarEXPEDIENTESdigitales", False)
        End Try

        ' Also restores the cursor on the skip and error paths.
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Sets fechamodificacion to the row's FECHAENVIO and sets cEstadoDigital to 10, unless the
    ''' contract's cestadodigital is already 11. Returns True only when the contratos update changes
    ''' a row. After that it marks the annex on cnExtranet and records an ANEXO movement. Rows with
    ''' a null ncontratohis are skipped and return False.
    ''' </summary>
    Private Function Traspasar_ANEXOS_V1(ByVal Registro As DataRow) As Boolean
        Traspasar_ANEXOS_V1 = False
        Dim TextoMensaje As String = ""
        Dim strSQL As String
        Try
            If IsDBNull(Registro("ncontratohis")) = False Then


                Dim nContratoHis As Object = Registro("ncontratohis")
                ' A NULL FECHAENVIO is passed as NULL.
                Dim fechaEnvio As Object = Registro("FECHAENVIO")

                Dim cmdEstado As New SqlCommand("select cestadodigital from contratos where ncontrato=@ncontrato", cn)
                cmdEstado.Parameters.AddWithValue("@ncontrato", nContratoHis)
                Dim estadoDigital As Object = cmdEstado.ExecuteScalar()

                ' The Nothing and DBNull checks come before CLng, so a missing contract or a null
                ' state takes the second statement. A state of 11 keeps its value; 5 or null
                ' becomes 10.
                If estadoDigital IsNot Nothing AndAlso Not IsDBNull(estadoDigital) AndAlso CLng(estadoDigital) = 11 Then
                    strSQL = "Update contratos set fechamodificacion=@fechaenvio where ncontrato=@ncontrato"
                Else
                    strSQL = "Update contratos set fechamodificacion=@fechaenvio,cEstadoDigital=10 where ncontrato=@ncontrato"
                End If

                Dim cmdContrato As New SqlCommand(strSQL, cn)
                cmdContrato.Parameters.AddWithValue("@fechaenvio", fechaEnvio)
                cmdContrato.Parameters.AddWithValue("@ncontrato", nContratoHis)

                ' Zero rows means no contract has that number. This is logged, returns False and
                ' leaves vAnexos untouched, so the row stays pending.
                If cmdContrato.ExecuteNonQuery() > 0 Then
                    Traspasar_ANEXOS_V1 = True


                    ' Marks every ANEXO row of this contract, not only the row passed in.
                    strSQL = "Update vAnexos set Estado=1 where TITULO='ANEXO' AND ncontratohis=@ncontratohis"
                    Dim cmdAnexo As New SqlCommand(strSQL, cnExtranet)
                    cmdAnexo.Parameters.AddWithValue("@ncontratohis", nContratoHis)
                    ' A failed mark is only logged; the function still returns True because the
                    ' contract was already updated.
                    If cmdAnexo.ExecuteNonQuery() <= 0 Then
                        AlmacenarERROR("Incidencia-166-2", "No error, pero no grabó el cambio de estado en vAnexos: " & strSQL, "Traspasar_ANEXOS_V1", False)
                    End If

                    ' When Archivo is null, the message starts directly with ". Fecha Envío".
                    If IsDBNull(Registro("Archivo")) = False Then
                        TextoMensaje = "Nuevo Anexo enviado: " & Registro("Archivo")
                    End If
                    If IsDBNull(Registro("FECHAENVIO")) = False Then
                        TextoMensaje += ". Fecha Envío " & Registro("FECHAENVIO")
                    End If

                    FBusqueda_Agregar_Movimiento_Contrato("ANEXO", Registro("ncontratohis"), False, TextoMensaje)
                Else
                    AlmacenarERROR("Incidencia-166-1", "No error, pero no grabó el anexo: " & strSQL, "Traspasar_ANEXOS_V1", False)

                End If

            End If
        Catch ex As Exception
            ' The return keeps the value it had when the error occurred, so a failure after the
            ' contratos update still returns True.
            AlmacenarERROR("Incidencia-166-2", ex.Message, "Traspasar_ANEXOS_V1", False)

        End Try

    End Function

End Class

Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Windows.Forms.ListView
Imports ClosedXML.Excel
Partial Public Class fbusquedaconInterno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears the shared reference to this form whenever it closes, so that reference never points
    ''' at a closed form, whichever way the form was closed.
    ''' </summary>
    Private Sub fbusquedaconInterno_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Public_form_fBusquedasContratosInternos = Nothing
    End Sub
    ''' <summary>
    ''' Clears the shared reference before closing, and FormClosed then clears it again, which has
    ''' no further effect.
    ''' </summary>
    Sub cerrar()
        Public_form_fBusquedasContratosInternos = Nothing
        Me.Close()
    End Sub
    Private Sub fbusquedaconInterno_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The first box of each number pair holds the year part of a code. BuscarRegistros2 also
        ' falls back to the server year when this box is blank.
        TNumContrato1.Text = Year(G_FechaServidor_S)
        TnumVisado1.Text = Year(G_FechaServidor_S)
        TNumObra1.Text = Year(G_FechaServidor_S)
        TNumDigital1.Text = Year(G_FechaServidor_S)

        chk20.Checked = False

        'cargar los combos:
        Dim SQL = "Select NombreCampoRetocado from Aux_Busqueda_Contratos ORDER BY NombreCampoRetocado"
        ' Each of the six combos gets every field name. The next line then selects as default the
        ' name whose ORDEN equals the row number, so row 0 starts on the ORDEN=0 field.
        RellenarCombo(SQL, cbo_busqueda0, "cnColegio")
        cbo_busqueda0.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Contratos WHERE ORDEN=0", "cnColegio")
        RellenarCombo(SQL, cbo_busqueda1, "cnColegio")
        cbo_busqueda1.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Contratos WHERE ORDEN=1", "cnColegio")
        RellenarCombo(SQL, cbo_busqueda2, "cnColegio")
        cbo_busqueda2.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Contratos WHERE ORDEN=2", "cnColegio")
        RellenarCombo(SQL, cbo_busqueda3, "cnColegio")
        cbo_busqueda3.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Contratos WHERE ORDEN=3", "cnColegio")
        RellenarCombo(SQL, cbo_busqueda4, "cnColegio")
        cbo_busqueda4.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Contratos WHERE ORDEN=4", "cnColegio")
        RellenarCombo(SQL, cbo_busqueda5, "cnColegio")
        cbo_busqueda5.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Contratos WHERE ORDEN=5", "cnColegio")
        LlenarCombo_de_EstadoColegial(cmbEstados)
        ' These two entries are matched by exact text in BuscarRegistros. Changing their wording
        ' would send them to the Case Else lookup through F_EstadoContrato_2.
        cmbEstados.Items.Add("TODOS")
        cmbEstados.Items.Add("ANEX+CORREG+RECEP+VIS_PEND")
        cmbEstados.Text = "TODOS"

        'visador ok (ord. modificaciones:
        Select Case UCase(G_ProvinciaColegio)
            ' Albacete, Caceres and Ciudad Real deliberately add nothing here. Only Tenerife gets
            ' the extra state entry below.
            Case "ALBACETE", "CACERES"
            Case "CIUDAD REAL"
            Case "TENERIFE"
                ' BuscarRegistros maps this entry to cestadodigital=14 and orders the results by
                ' last modification date.
                cmbEstados.Items.Add("VISADOR-Ok (ORD MODIFICACION)")
        End Select

        'ocultar el boton de generar disco
        DemoDORTENOGenerarDiscoToolStripMenuItem.Visible = False
    End Sub

    ''' <summary>
    ''' Fills chkList with the field names from the query. A name containing FACTUR is left out
    ''' entirely. An added name starts checked unless its shown name contains OBSERVACIONES, or its
    ''' real name contains MOV_FECHA or "--". All comparisons are uppercase, so case does not
    ''' matter. Errors are logged and not rethrown.
    ''' </summary>
    Private Sub CargarCheckedListBox_CONTRATOS(ByVal query As String, ByVal chkList As CheckedListBox)

        Dim Dt As New DataTable
        Dim Campo1, Campo2 As String
        Dim posicion As Integer
        Dim ok As Boolean
        Dim PermitirObs As Boolean
        Try
            Dim salesOrderCommand As SqlCommand = New SqlCommand(query, cnColegio)
            Dt.Load(salesOrderCommand.ExecuteReader())
            posicion = 0
            chkList.Visible = True
            chkList.Items.Clear()
            For Each row As DataRow In Dt.Rows
                Campo1 = UCase(row("NombreCampoRetocado"))
                Campo2 = UCase(row("NombreCampoReal"))
                ok = True
                PermitirObs = True
                If Campo1.IndexOf("FACTUR") >= 0 Then
                    ok = False
                End If
                If Campo1.IndexOf("OBSERVACIONES") >= 0 Then
                    PermitirObs = False
                End If
                If Campo2.IndexOf("MOV_FECHA") >= 0 Then
                    PermitirObs = False
                End If
                If Campo2.IndexOf("--") >= 0 Then
                    PermitirObs = False
                End If

                ' posicion counts only the items actually added. SetItemChecked therefore
                ' addresses the item just added, even after FACTUR rows have been skipped.
                If ok Then
                    chkList.Items.Add(row("NombreCampoRetocado"))
                    If PermitirObs Then
                        chkList.SetItemChecked(posicion, True) 'check
                    End If

                    posicion = posicion + 1
                End If
            Next
            Dt = Nothing
            salesOrderCommand = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-18-2", "Error cargando checkedlistBox: " & Err.Description, "CargarListbox Marcos", False)
        End Try

    End Sub

    Private Sub cmd_buscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_buscar.Click
        BuscarRegistros()
    End Sub

    Private Sub FBusqueda_Agregar_Movimiento_Contrato(ByVal Denominacion As String, ByVal f_ncontrato As Long, Optional GrabarEstado As Boolean = False, Optional Descripcion As String = "")

        Dim Campos, Valores, Sentencia, Estado As String
        Dim Sql, FinSql As String
        Sql = "insert into Contrato_Movimientos (mov_ncontrato,mov_denominacion,mov_descripcion) VALUES (" & f_ncontrato
        FinSql = ")"

        Valores = ",@Denominacion"
        Campos = " -usr: " & G_Usuario_Nombre
        Sentencia = ""
        Estado = ""
        Try
            Dim Cmd As New SqlCommand
            Cmd.Connection = cnColegio
            Cmd.Parameters.AddWithValue("@Denominacion", Denominacion)

            ' The user tag comes after the description and the whole text is cut to 255
            ' characters. A description of 255 characters or more therefore loses the " -usr: "
            ' tag completely.
            Campos = Microsoft.VisualBasic.Left(Descripcion & Campos, 255)
            Cmd.Parameters.AddWithValue("@Descripcion", Campos)
            ' Campos changes role here: it first held the description text and now holds the
            ' placeholder used to build the command.
            Campos = ",@Descripcion"

            Cmd.CommandText = Sql & Valores & Campos & FinSql
            Cmd.ExecuteNonQuery()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-162", ex.Message & " " & Sql & Valores & Campos & FinSql, "Agregar_Movimiento_Contrato", False)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the grid search. It resets the shared SQL pieces, then lets CampoBusqueda append one
    ''' filter for each filled row. It then adds the base condition and the state filter, and fills
    ''' the grid unless an owner field found no owner.
    ''' </summary>
    Private Sub BuscarRegistros()
        Dim mensaje As String
        Dim hay_error = False


        Dim FiltroSQL As String = ""
        Dim SQL, campos, SQLfrom, Where3, OrderBy As String
        Dim cestadoColegial As Integer

        Dim Info As String
        Dim Ordenaciones As String
        Dim I As Integer
        Dim TipoOrden As String
        Try
            Me.Cursor = Cursors.WaitCursor

            ' CampoBusqueda only appends to these three strings. Without this reset, each search
            ' would stack the previous search's joins and conditions.
            SQLTablas = ""
            SQLWhere = ""
            SQLWhere2 = ""

            Dim filtro_estado As String


            filtro_estado = ""

            campos = fCAMPOS_BUSQUEDA_CONTRATOS()
            SQLfrom = " FROM contratos  LEFT JOIN ContratosColegiados ON NContrato=CNContrato  left join contratadopor on ncontrato=CPorContrato  left join  colegiados on ccolegiado= CCColegiado  left join  propietarios on CPorPropietario = CodPropietario  left join  ESTADISTICA on NCONTRATO = ENCONTRATO "

            If TxtUltimos.Text <> "" Then
                Dim PROVINCIA As String = UCase(G_Provincia_s)

                ' Val reads only the leading number, so "50abc" gives TOP (50). Text with no
                ' leading digits gives TOP (0), which returns no rows.
                SQL = "Select top (" & CLng(Val(TxtUltimos.Text)) & ")" & campos

            Else
                SQL = "Select" & campos
            End If

            ' This must be 1 before the CampoBusqueda calls, which multiply it by the owner match
            ' counts.
            numPropietarios = 1

            ' The rows are processed in order 0 to 5. Any interval InputBox for numeric or date
            ' fields appears in that order.
            If txt_busqueda0.Text <> "" Then CampoBusqueda(0)
            If txt_busqueda1.Text <> "" Then CampoBusqueda(1)
            If txt_busqueda2.Text <> "" Then CampoBusqueda(2)
            If txt_busqueda3.Text <> "" Then CampoBusqueda(3)
            If txt_busqueda4.Text <> "" Then CampoBusqueda(4)
            If txt_busqueda5.Text <> "" Then CampoBusqueda(5)

            Where3 = " Where contratos.CGMUSAAT=1 "

            OrderBy = " order by codexpediente desc"

            Select Case cmbEstados.Text
                Case "TODOS"

                Case "VISADOR-Ok (ORD MODIFICACION)"
                    ' O.K.  VISADOR
                    OrderBy = " order by CONTRATOS.fecha_ultima_modificacion desc,codexpediente desc"
                    filtro_estado = " and (cestadodigital=14)"

                Case "ANEX+CORREG+RECEP+VIS_PEND"
                    ' Codes 1, 10, 11 and 13 are the RECEPCIONADO, ANEXOS, CORREGIDO and VISADOR
                    ' PEND codes used by CampoBusqueda's status words.
                    filtro_estado = " and (cestadodigital=1 OR cestadodigital=10 OR cestadodigital=11 OR cestadodigital=13 )"
                    OrderBy = " order by CONTRATOS.fecha_ultima_modificacion desc,codexpediente desc"
                Case Else
                    cestadoColegial = F_EstadoContrato_2(cmbEstados.Text)
                    filtro_estado = " and cestadodigital=" & cestadoColegial
            End Select

            ' A zero here means an owner name or CIF field matched no owner. The query is skipped
            ' and a message is shown instead.
            If numPropietarios = 0 Then
                MsgBox("No existe el propietario", vbExclamation)
            Else
                rellenar_flexgrid_Busquedas_2(SQL, SQLfrom & SQLTablas, Where3, SQLWhere, SQLWhere2 & filtro_estado & FiltroSQL, OrderBy)
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' On failure the message is shown and logged. The cursor reset after End Try still
            ' runs, because the reset inside the Try is skipped.
            mensaje = "Incidencia: " & Err.Number & " " & Err.Description
            MsgBox(mensaje, MsgBoxStyle.Critical, "GESCOAAT")
            AlmacenarERROR("Incidencia-85", mensaje, "FALLO FUNCION BUSQUEDA EN fbusquedas2", False)
        End Try

        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Opens a single contract from a number pair. The first pair whose second box is filled
    ''' decides the search, in the order contract, visado, obra, digital. When none is filled, h
    ''' stays 0 and hay_error stays True, so nothing opens.
    ''' </summary>
    Private Sub BuscarRegistros2()

        Dim campos_busqueda As Integer

        Dim Filtro As String
        Dim SQL As String = ""
        Dim hay_error As Boolean


        Dim num_ceros, h, j As Integer, cctcod2, cctcod1 As String

        cctcod2 = "0"

        hay_error = True

        If TNumContrato2.Text <> "" Then 'busca un rango de nums de contratos:
            h = 0
        ElseIf TnumVisado2.Text <> "" Then 'busca un rango de nums de visados:
            h = 1
        ElseIf TNumObra2.Text <> "" Then
            h = 2
        ElseIf TNumDigital2.Text <> "" Then
            h = 3
        End If
        Select Case h
            Case 0 ' NUMERO DE CONTRATO :
                If TNumContrato2.Text <> "" Then
                    num_ceros = Len(TNumContrato2.Text)
                    cctcod2 = TNumContrato2.Text
                    ' This left-pads the number to five digits, so "42" gives "00042" and a code
                    ' such as C-<year>/00042. Numbers of five or more digits run no iterations and
                    ' are kept as typed.
                    For j = 1 To 5 - num_ceros
                        cctcod2 = "0" & cctcod2
                    Next
                    hay_error = False
                End If

                If Trim(TNumContrato1.Text) <> "" Then
                    Filtro = "codexpediente='C-" & Replace(TNumContrato1.Text, "'", "''") & "/" & Replace(cctcod2, "'", "''") & "'"
                    cctcod1 = TNumContrato1.Text
                Else
                    Filtro = "codexpediente ='C-" & Year(G_FechaServidor_S) & "/" & Replace(cctcod2, "'", "''") & "'"
                    cctcod1 = Year(G_FechaServidor_S)
                End If
                SQL = "select * from contratos where " & Filtro

            Case 1 ' VISADOS:
                If TnumVisado2.Text <> "" Then
                    num_ceros = Len(TnumVisado2.Text)
                    cctcod2 = TnumVisado2.Text
                    For j = 1 To 5 - num_ceros
                        cctcod2 = "0" & cctcod2
                    Next
                    hay_error = False
                End If
                If Trim(TnumVisado1.Text) <> "" Then
                    Filtro = "codvisado='V-" & Replace(TnumVisado1.Text, "'", "''") & "/" & Replace(cctcod2, "'", "''") & "'"
                    cctcod1 = TnumVisado1.Text
                Else
                    Filtro = "codvisado ='V-" & Year(G_FechaServidor_S) & "/" & Replace(cctcod2, "'", "''") & "'"
                    cctcod1 = Year(G_FechaServidor_S)
                End If
                SQL = "select * from contratos where " & Filtro

            Case 2 'nº de obra:
                If TNumObra2.Text <> "" Then
                    num_ceros = Len(TNumObra2.Text)
                    cctcod2 = TNumObra2.Text
                    For j = 1 To 5 - num_ceros
                        cctcod2 = "0" & cctcod2
                    Next
                    hay_error = False
                End If

                If Trim(TNumObra1.Text) <> "" Then
                    Filtro = "E-" & TNumObra1.Text & "/" & cctcod2
                    cctcod1 = TNumObra1.Text
                Else
                    Filtro = "E-" & Year(G_FechaServidor_S) & "/" & cctcod2
                    cctcod1 = Year(G_FechaServidor_S)
                End If

                ' A work number can match several contracts. This case therefore fills the grid
                ' with the usual joined columns instead of opening a form.
                SQL = "  FROM contratos  LEFT JOIN ContratosColegiados ON NContrato=CNContrato  left join contratadopor on ncontrato=CPorContrato  left join  colegiados on ccolegiado= CCColegiado  left join  propietarios on CPorPropietario = CodPropietario  left join  ESTADISTICA on NCONTRATO = ENCONTRATO " & " WHERE cCodigoObra = '" & Replace(Filtro, "'", "''") & "'"
                SQL = " SELECT " & fCAMPOS_BUSQUEDA_CONTRATOS() & SQL

                rellenar_flexgrid_Busquedas_2(SQL, "", "", "", "", "")
                fxg_busqueda.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                ' Setting hay_error back to True stops the contract form from opening below for a
                ' work-number search.
                hay_error = True

            Case 3 ' NUMERO DIGITAL:
                If TNumDigital2.Text <> "" Then
                    ' Val followed by CLng turns non-numeric text into 0.
                    SQL = "select * from contratos where cncontratoexportacion=" & CLng(Val(TNumDigital2.Text))
                    hay_error = False
                End If
        End Select
        ' The form is created as an MDI child and shown only when MostrarContrato reports success
        ' for the query.
        If SQL <> "" And hay_error = False Then
            Dim FCONTRATO As New fCONTRATOSInterno
            FCONTRATO.MdiParent = FORM_PRINCIPAL
            If FCONTRATO.MostrarContrato(SQL) Then FCONTRATO.Show()

        End If
    End Sub

    ''' <summary>
    ''' Clears both the unbound rows and any bound data source, whichever way the grid was last
    ''' filled.
    ''' </summary>
    Private Sub LimpiarGrid()


        fxg_busqueda.Rows.Clear()
        fxg_busqueda.DataSource = Nothing
    End Sub

End Class

Imports System.Data.Odbc
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Drawing.Color
Imports System.IO.Directory
Imports ClosedXML
Imports ClosedXML.Excel
Imports Newtonsoft.Json

Imports ClosedXML.Excel.XLColor
Imports ClosedXML.Excel.XLWorkbook
Partial Public Class fbusquedacon
    Inherits System.Windows.Forms.Form

    'Incluye subconsulta (vsql6)
    Public Sub rellenar_flexgrid_Busquedas_2(ByVal vSQL1 As String, _
                                             ByVal VSQL2 As String, _
                                             ByVal vSQL3 As String, _
                                             ByVal vSQL4 As String, _
                                             ByVal vSQL5 As String, _
                                             ByVal vSQL6 As String)
        ' Runs the search SQL built from vSQL1 to vSQL6 and folds consecutive result rows that
        ' share a CodExpediente into one grid row. Single-valued columns take the values of the
        ' group's last row, while colegiados and clients build up as comma-separated lists without
        ' repeats. A grid row is written when the next row starts a different expediente, and once
        ' more after the loop. Only adjacent rows are merged, so rows of one expediente separated
        ' by another produce separate grid rows.
        Dim i As Integer
        Dim mensaje As String
        Dim TablaDatos As New DataTable
        Dim TablaEmpresas As New DataTable
        Dim objcmd As SqlCommand
        Dim fila As DataRow
        Dim vfecha As Date?
        Dim vfechaAnexo As DateTime
        Dim VListaColegios As String
        Dim s As String = ""
        Dim Vseparador As String
        Dim vdesProvin As String = ""
        Dim visado As String = ""
        Dim vcodexp As String = ""
        Dim vdesMunic As String = ""
        Dim vdesclase As String = ""
        Dim vcliente As String
        Dim vdesTipoContrato As String = ""
        Dim vDesEmplaza As String = ""
        Dim vEstado As String = ""
        Dim vdesubicacion As String = ""
        Dim VNVisado As String = ""
        Dim vnumobra As String = ""
        Dim vurgente As String = ""
        Dim vredap As String = ""
        Dim vcctp As String = ""
        Dim vNorma As String = ""
        Dim vpresup As String = ""
        Dim testado As String
        Dim vcontinuar As Boolean
        Dim vfechavisado As Date? = Nothing
        Dim FechaFinobra As Date? = Nothing
        Dim vcoelegiado As String
        Dim ValorEstado As String
        Dim EsGestionCobro As String = ""

        i = 0

        Try

            ' The grid is cleared first, so each call replaces the previous results instead of
            ' adding to them.
            LimpiarGrid()

            ValorEstado = Me.cmbEstados.Text

            ' The FechaAnexo column is shown only when the state combo text is exactly "ANEXOS";
            ' any other text, including a different letter case, hides it.
            If ValorEstado = "ANEXOS" Then
                fxg_busqueda.Columns("FechaAnexo").Visible = True
            Else
                fxg_busqueda.Columns("FechaAnexo").Visible = False
            End If

            objcmd = New SqlCommand(vSQL1 & VSQL2 & vSQL3 & vSQL4 & vSQL5 & vSQL6, cn)
            ' G_TimeOut sets how many seconds the command may run; a timeout raises an exception
            ' that the Catch below handles.
            objcmd.CommandTimeout = G_TimeOut
            TablaDatos.Load(objcmd.ExecuteReader)
            TablaDatos.TableName = "TABLALECTURA"

            i = 0

            ' testado holds the previous row's CodExpediente and vcontinuar marks that a previous
            ' row exists; together they decide when the pending group is written out.
            testado = ""
            vcontinuar = False

            AlmacenarPuntoControl("PC-2-B2 --- ", "BusquedaContrato")

            For Each fila In TablaDatos.Rows

                ' On the first row nothing is pending, so the row is only loaded. From the second
                ' row on, a CodExpediente equal to testado continues the group and any other value
                ' writes the pending group first.
                If vcontinuar = True Then

                    ' Setting Vseparador to ", " here is what lets this row's colegiado and client
                    ' be appended to the lists. When a new group starts it is reset to "", so the
                    ' first entry has no leading comma.
                    If fila("CodExpediente") = testado Then
                        'no sumar porque es la misma licencia
                        Vseparador = ", "
                    Else

                        ' These are still the previous row's values, because the fields are reset
                        ' only after this block. The 24 values fill the grid columns by position,
                        ' so their order must match the column order of fxg_busqueda.
                        fxg_busqueda.Rows.Add( _
                                vfecha, _
                                vcodexp, _
                                vnumobra, _
                                visado, _
                                vfechavisado, _
                                VNVisado, _
                                FechaFinobra, _
                                vurgente, _
                                vcctp, _
                                vredap, _
                                vfechaAnexo, _
                                vNorma, _
                                vpresup, _
                                VListaColegios, _
                                vcliente, _
                                vdesclase, _
                                vDesEmplaza, _
                                vdesTipoContrato, _
                                vdesMunic, _
                                vdesProvin, _
                                vdesubicacion, _
                                s, _
                                EsGestionCobro, _
                                vcoelegiado)

                        ' The lists and the separator are cleared only when a group is written.
                        ' That is why they keep growing across rows of the same expediente, while
                        ' the other fields are reset for every row.
                        VListaColegios = ""
                        vcliente = ""
                        Vseparador = ""
                        i = i + 1
                    End If

                Else
                    vcontinuar = True
                End If

                ' The single-valued fields are reset for each row, so a null column in the current
                ' row gives a blank cell rather than the previous row's value.
                vcodexp = ""
                visado = ""
                vnumobra = ""
                VNVisado = ""
                vurgente = ""
                vcctp = ""
                vredap = ""
                vNorma = ""
                vpresup = ""
                vdesclase = ""
                vdesMunic = ""
                vdesubicacion = ""
                vDesEmplaza = ""
                vdesTipoContrato = ""
                vcoelegiado = ""
                ' vfechaAnexo is a non-nullable DateTime, so Nothing sets it to DateTime's default
                ' of 01/01/0001, which a row without an anexo date passes to the grid; the Date?
                ' fields pass no value instead.
                vfechaAnexo = Nothing
                vfecha = Nothing
                vdesProvin = ""
                s = ""
                EsGestionCobro = ""
                vfechavisado = Nothing
                FechaFinobra = Nothing

                'fecha de contrato

                If Not IsDBNull(fila!Fechacontrato) Then
                    ' Formatting to "dd/MM/yyyy" and converting back keeps only the calendar date
                    ' and drops any time part; the text is parsed back under the current culture.
                    vfecha = Format(fila!Fechacontrato, "dd/MM/yyyy")
                End If

                ' IsDate returns False both for null and for any value that does not convert to a
                ' date, and either case leaves vfechavisado empty.
                If IsDate(fila.Item("FechaVISADO")) Then
                    vfechavisado = CDate(Format(fila!FechaVISADO, "dd/MM/yyyy"))
                End If

                'fecha final obra
                If Not IsDBNull(fila!FechaFin) Then
                    FechaFinobra = CDate(Format(fila!FechaFin, "dd/MM/yyyy"))
                End If

                'fecha modificacion

                If Not IsDBNull(fila!MIfechaanexo) Then
                    vfechaAnexo = Format(fila!MIfechaanexo, "dd/MM/yyyy")
                End If

                'codexpediente
                If Not IsDBNull(fila!CodExpediente) Then
                    vcodexp = fila!CodExpediente
                End If
                'codigo generado para el Visado
                If Not IsDBNull(fila.Item("codvisado")) Then
                    visado = fila.Item("CodVisado")
                End If

                'numero de obra
                If Not IsDBNull(fila!cCodigoObra) Then
                    vnumobra = fila!cCodigoObra
                End If

                VNVisado = ""

                ' A non-null CNcontratoExportacion2 takes priority. Only when it is null is the
                ' "TD-" code built from the contract year and the exportation number.
                If Not IsDBNull(fila!CNcontratoExportacion2) Then
                    VNVisado = fila!CNcontratoExportacion2
                Else

                    If Not IsDBNull(fila!CNcontratoExportacion) Then
                        ' Trim yields text and 0 is numeric, so the comparison is numeric and "0"
                        ' or " 0" both count as zero and produce no code. FECHACONTRATO must be a
                        ' date here, or Year throws and the search stops in the Catch.
                        If Not Trim(fila!CNcontratoExportacion) = 0 Then
                            VNVisado = "TD-" & CStr(Year(fila!FECHACONTRATO)) & "/" & _
                                PonerrellenocadIzq(CStr(fila!CNcontratoExportacion), 5, "0")
                        End If
                    End If
                End If

                'urgente o acelerado
                If Not IsDBNull(fila!cchkUrgente) Then
                    If fila!cchkUrgente Then
                        vurgente = "Urgente"
                    End If
                End If

                'estado
                If Not IsDBNull(fila!cestadodigital) Then
                    ' Codes 0 to 18 map to fixed labels, and the label goes to the vcctp cell.
                    Select Case fila!cestadodigital
                        Case 0
                            vEstado = "ALTA"
                        Case 1
                            vEstado = "RECEPCIONADO"
                        Case 2
                            vEstado = "REGISTRADO"
                        Case 3
                            vEstado = "RETENIDO"
                        Case 4
                            vEstado = "REQUERIDO"
                        Case 5
                            vEstado = "VISADO"
                        Case 6
                            vEstado = "ANULADO"
                        Case 7
                            vEstado = "RENUNCIADO"
                        Case 8
                            vEstado = "DENEGADO"
                        Case 9
                            vEstado = "SUSPENDIDO"
                        Case 10
                            vEstado = "¡¡ ANEXOS !!"
                        Case 11
                            vEstado = "¡¡ CORREGIDO !!"
                        Case 12
                            vEstado = "REVISADO"
                        Case 13
                            vEstado = "VISADOR-Pend"
                        Case 14
                            vEstado = "VISADOR-Ok"
                        Case 15
                            vEstado = "FINALIZADO"
                        Case 16
                            vEstado = "PARALIZADO"
                        Case 17
                            vEstado = "LIE - LIBRO INCIDENCIAS"
                        Case 18
                            vEstado = "LOE - LIBRO ORDENES"
                    End Select

                    vcctp = vEstado

                End If

                'modificacion registral
                If Not IsDBNull(fila!cchkREDAP) Then

                    If fila!cchkREDAP Then
                        vredap = "R"
                    End If

                End If

                ' The CCTP check runs after the REDAP one and overwrites it, so a row with both
                ' flags true shows "V", and a row with neither stays empty.
                If Not IsDBNull(fila!CCTP) Then
                    If fila!CCTP Then
                        vredap = "V"
                    End If
                End If


                'norma o reglamento
                If Not IsDBNull(fila!norma) Then
                    If Not Trim(fila!norma) = "" Then
                        vNorma = Trim(fila!norma)
                    End If
                End If

                'presupuesto
                If Not IsDBNull(fila!presupuesto) Then
                    vpresup = Format(fila!Presupuesto, "#,###0.00")
                End If

                'colegiado
                If Not IsDBNull(fila!Colg) Then
                    If Not Trim(fila!Colg) = "" Then
                        ' Wrapping both the list and the candidate in ", " makes InStr match whole
                        ' entries only. With the list "(12) A", the candidate ", (12) A, " is
                        ' found in ", (12) A, " and skipped, while ", (1) A, " is not found and
                        ' gets added.
                        If InStr(", " & VListaColegios & ", ", ", " & "(" & Trim(fila!ccolegiadooficial) & ") " & Trim(fila!Colg) & ", ") > 0 Then

                        Else
                            ' On a group's first row Vseparador is either "" or not yet assigned,
                            ' and both concatenate as empty, so the list starts without a leading
                            ' comma.
                            VListaColegios = VListaColegios & Vseparador & "(" & Trim(fila!ccolegiadooficial) & ") " & Trim(fila!Colg)
                        End If

                    End If
                End If


                If Not IsDBNull(fila!Prop) Then
                    If Not Trim(fila!Prop) = "" Then
                        ' Clients use the same whole-entry check, so a propietario repeated across
                        ' the rows of one group is listed once.
                        If InStr(", " & vcliente & ", ", ", " & Trim(fila!Prop) & ", ") > 0 Then
                            'no sumar porque es la misma licencia
                        Else
                            vcliente = vcliente & Vseparador & Trim(fila!Prop)
                        End If
                    End If
                End If

                'tipo de grado
                If Not IsDBNull(fila!clasetrabajo) Then
                    If Not Trim(fila!clasetrabajo) = "" Then
                        vdesclase = Trim(fila!clasetrabajo)
                    End If
                End If

                If Not IsDBNull(fila!municipio) Then
                    If Not Trim(fila!municipio) = "" Then
                        vdesMunic = Trim(fila!municipio)
                    End If
                End If

                ' Source columns and target fields differ in name: Emplazamiento fills
                ' vdesubicacion, Ayuntamiento fills vdesProvin and TipoIntervencionprofesional
                ' fills vDesEmplaza, and the grid receives them in the positions given in
                ' Rows.Add.
                If Not IsDBNull(fila!Emplazamiento) Then
                    If Not Trim(fila!Emplazamiento) = "" Then
                        vdesubicacion = Trim(fila!Emplazamiento)
                    End If
                End If

                If Not IsDBNull(fila!Ayuntamiento) Then
                    If Not Trim(fila!Ayuntamiento) = "" Then
                        vdesProvin = Trim(fila!Ayuntamiento)
                    End If
                End If

                If Not IsDBNull(fila!TipoIntervencionprofesional) Then
                    If Not Trim(fila!TipoIntervencionprofesional) = "" Then
                        vDesEmplaza = Trim(fila!TipoIntervencionprofesional)
                    End If
                End If

                If Not IsDBNull(fila!TipoObra) Then
                    If Not Trim(fila!TipoObra) = "" Then
                        vdesTipoContrato = Trim(fila!TipoObra)
                    End If
                End If

                ' The intercolegial and gestión de cobro flags become "S" only when non-null and
                ' true; otherwise their cells are left empty.
                If Not IsDBNull(fila!intercolegial) Then
                    If fila!intercolegial Then
                        s = "S"
                    End If
                End If

                If Not IsDBNull(fila!c_gestioncobro) Then
                    If fila!c_gestioncobro Then
                        EsGestionCobro = "S"
                    End If
                End If

                If Not IsDBNull(fila!usuario) Then
                    If Not Trim(fila!usuario) = "" Then
                        vcoelegiado = Trim(fila!usuario)
                    End If
                End If


                ' testado records this row's expediente so the next iteration can tell whether it
                ' continues the same group; a null CodExpediente leaves it as "".
                testado = vcodexp
            Next

            ' The last group is never written inside the loop, so it is written here. It is
            ' skipped when the final row had no CodExpediente, and an empty result adds nothing,
            ' so the label shows 0.
            If Not vcodexp = "" Then
                fxg_busqueda.Rows.Add( _
                                vfecha, _
                                vcodexp, _
                                vnumobra, _
                                visado, _
                                vfechavisado, _
                                VNVisado, _
                                FechaFinobra, _
                                vurgente, _
                                vcctp, _
                                vredap, _
                                vfechaAnexo, _
                                vNorma, _
                                vpresup, _
                                VListaColegios, _
                                vcliente, _
                                vdesclase, _
                                vDesEmplaza, _
                                vdesTipoContrato, _
                                vdesMunic, _
                                vdesProvin, _
                                vdesubicacion, _
                                s, _
                                EsGestionCobro, _
                                vcoelegiado)
                i = i + 1
            End If
            LblResultados.Visible = True
            ' The label counts the grid rows written, which are merged expedientes, not raw query
            ' rows.
            LblResultados.Text = "Exp: " & CStr(i)

            TablaDatos = Nothing
            objcmd = Nothing

        Catch ex As Exception
            ' The user sees the message and two error records are stored, the second holding the
            ' full SQL. Rows added before the failure stay in the grid.
            mensaje = "Incidencia: " & Err.Number & " " & Err.Description
            MsgBox(mensaje, MsgBoxStyle.Critical, "GESCOAAT")
            AlmacenarERROR("Incidencia-87", mensaje, "FALLO FUNCION BUSQUEDA EN fbusquedas2", False)
            AlmacenarERROR("Incidencia-87-BIS", vSQL1 & VSQL2 & vSQL3 & vSQL4 & vSQL5 & vSQL6, _
                           "FALLO FUNCION BUSQUEDA EN fbusquedas2", False)
        End Try

        ' This checkpoint comes after the Try block, so it is recorded whether the search
        ' succeeded or failed.
        AlmacenarPuntoControl("PC-2-B3 ----", "BusquedaContrato")

    End Sub

    ''' <summary>
    ''' Binds the raw query result straight to the grid as its DataSource, without adding rows one
    ''' by one, so the grid shows every column the SQL returns, unmerged. On failure the binding is
    ''' cleared and the error is stored and shown.
    ''' </summary>
    Sub LlenarGrid(ByVal vSQL1 As String, ByVal VSQL2 As String, ByVal vSQL3 As String, _
                   ByVal vSQL4 As String, ByVal vSQL5 As String, ByVal vSQL6 As String)

        Me.Cursor = Cursors.WaitCursor
        ' Establece el contenedor de datos correlacionado con los datos reales
        Dim adaptador As New SqlDataAdapter
        Dim ds As DataSet
        Try

            Me.fxg_busqueda.Visible = True
            ' Carga el typed-set dentro del contenedor de la tabla
            adaptador = New SqlDataAdapter(vSQL1 & VSQL2 & vSQL3 & vSQL4 & vSQL5 & vSQL6, cn)
            ' Crea el conjunto de datos para contener el contenedor de datos
            ds = New DataSet()
            adaptador.Fill(ds)
            ' Llena el contenedor con los datos obtenidos de la fuente de datos

            ' Contenga los datos de la tabla "TABLA" dentro del contenedor
            ' de tabla (Data Grid)
            Me.fxg_busqueda.DataSource = ds.Tables(0)

        Catch oError As Exception
            Me.fxg_busqueda.DataSource = Nothing
            AlmacenarERROR("Incidencia-11", oError.Message, "fbusquedascol_LlenarGrid", False)
            MsgBox("Incidencia: " & oError.Message, MsgBoxStyle.Critical, "GESCOAAT")
        End Try

        ' The cursor reset comes after the Try block, so it runs after both success and a handled
        ' failure.
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Checking chk20 clears TxtUltimos and disables it; unchecking enables it again, still empty.
    ''' </summary>
    Private Sub chk20_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk20.CheckedChanged
        Me.TxtUltimos.Text = ""
        If Me.chk20.Checked = True Then
            Me.TxtUltimos.Enabled = False
        Else
            Me.TxtUltimos.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' DIGITAL has no Handles clause, so it acts only once attached to a KeyPress event. Like the
    ''' handlers below, it runs the search on Enter and sets Handled so the text box does not
    ''' process the key further.
    ''' </summary>
    Private Sub DIGITAL(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If e.KeyChar = Chr(13) Then
            BuscarRegistros2()
            e.Handled = True
        End If

    End Sub


    ''' <summary>
    ''' TNumContrato2, TnumVisado2 and TNumObra2 call BuscarRegistros2 on Enter, while the
    ''' txt_busqueda boxes and TxtUltimos below call BuscarRegistros.
    ''' </summary>
    Private Sub TNumContrato2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TNumContrato2.KeyPress
        If e.KeyChar = Chr(13) Then
            BuscarRegistros2()
            e.Handled = True
        End If
    End Sub

    Private Sub TnumVisado2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TnumVisado2.KeyPress
        If e.KeyChar = Chr(13) Then
            BuscarRegistros2()
            e.Handled = True
        End If
    End Sub
    Private Sub TNumObra2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TNumObra2.KeyPress
        If e.KeyChar = Chr(13) Then
            BuscarRegistros2()
            e.Handled = True
        End If
    End Sub

    Private Sub txt_busqueda0_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda0.KeyPress
        If e.KeyChar = Chr(13) Then
            BuscarRegistros()
            e.Handled = True
        End If
    End Sub
    Private Sub txt_busqueda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda1.KeyPress
        If e.KeyChar = Chr(13) Then
            BuscarRegistros()
            e.Handled = True
        End If
    End Sub
    Private Sub txt_busqueda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda2.KeyPress
        If e.KeyChar = Chr(13) Then
            BuscarRegistros()
            e.Handled = True
        End If
    End Sub
    Private Sub txt_busqueda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda3.KeyPress
        If e.KeyChar = Chr(13) Then
            BuscarRegistros()
            e.Handled = True
        End If
    End Sub
    Private Sub txt_busqueda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda4.KeyPress
        If e.KeyChar = Chr(13) Then
            BuscarRegistros()
            e.Handled = True
        End If
    End Sub
    Private Sub txt_busqueda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda5.KeyPress
        If e.KeyChar = Chr(13) Then
            BuscarRegistros()
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' TxtUltimos calls BuscarRegistros, so Enter there runs the same search as in the txt_busqueda
    ''' boxes.
    ''' </summary>
    Private Sub TxtUltimos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtUltimos.KeyPress
        If e.KeyChar = Chr(13) Then
            BuscarRegistros()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs the same BuscarRegistros2 search that Enter starts in TNumContrato2, TnumVisado2 and
    ''' TNumObra2.
    ''' </summary>
    Private Sub cmdBuscar_CoV0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        BuscarRegistros2()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MostrarContrato("")
    End Sub

    Private Sub cmdPruebas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Cell 1 of the clicked row is taken as the expediente code, which matches where vcodexp sits
    ''' in the rows written by rellenar_flexgrid_Busquedas_2. A double-click on the header gives
    ''' RowIndex -1, and the resulting exception is dropped by the empty Catch.
    ''' </summary>
    Private Sub fxg_busqueda_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles fxg_busqueda.CellDoubleClick
        Try
            AbrirFormularioDatos(fxg_busqueda.Rows(e.RowIndex).Cells(1).Value)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Single quotes in the code are doubled before it goes inside the SQL string literal, so a
    ''' code with an apostrophe still forms a valid query. The contract form is shown only when
    ''' MostrarContrato returns True, and this form is then sent behind it.
    ''' </summary>
    Private Sub AbrirFormularioDatos(ByVal indice As String)
        Dim frm As New fCONTRATOS
        frm.MdiParent = FORM_PRINCIPAL
        If frm.MostrarContrato("Select * from contratos WHERE codexpediente='" & Replace(indice, "'", "''") & "'") = True Then
            Me.SendToBack()
            frm.Show()
        End If
    End Sub
    ''' <summary>
    ''' Opens a new fCONTRATOS as an MDI child of FORM_PRINCIPAL, calling NuevoContrato before Show.
    ''' </summary>
    Private Sub MostrarContrato(ByVal vsql As String)
        Dim frm As New fCONTRATOS
        frm.MdiParent = FORM_PRINCIPAL
        frm.NuevoContrato()
        frm.Show()
    End Sub

End Class

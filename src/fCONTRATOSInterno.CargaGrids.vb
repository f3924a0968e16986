' Event handlers and loaders for the internal contract form. Control changes set the shared
' L_Modificacion flag. Location combos are refilled from the PUEBLOS and contratos tables on
' mouse-down, and the last filter used is cached in ProvinciaenCombo, MunicipioenCombo and
' CPenCombo so the list is not queried again while it is unchanged. The grid loaders bind query
' results to the clients, owners and members grids and then set column headers by the names the
' query returns. pintar_Grid reads those same columns, so it only works after cargarGridColegiados
' has filled GridColegiados. CalcularCodigo builds the next sequential code from the highest
' stored code.
Imports System.Data.SqlClient

Partial Public Class fCONTRATOSInterno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any change to these check boxes only marks the contract as modified; nothing is saved until
    ''' the user saves.
    ''' </summary>
    Private Sub HuboModificacion_CheckBox(sender As Object, e As EventArgs) Handles C_GestionCobro.CheckedChanged, CTE.CheckedChanged, Tipo.CheckedChanged, DirecEjec.CheckedChanged, Documentacion.CheckedChanged, cokdescarga.CheckedChanged, Intercolegial.CheckedChanged, CGMUSAAT.CheckedChanged, cchkUrgente.CheckedChanged
        L_Modificacion = True
    End Sub

    ''' <summary>
    ''' Keeps cchkRedap and Cctp mutually exclusive so that exactly one stays checked. Checking
    ''' cchkRedap unchecks Cctp. That re-enters this handler for Cctp, which sets cchkRedap to True;
    ''' it is already True, so no further event fires and the chain ends after one bounce.
    ''' </summary>
    Private Sub REGISTRADO_VISADO_CheckBox(sender As Object, e As EventArgs) Handles Cctp.CheckedChanged, cchkRedap.CheckedChanged
        Dim PropiedadCheck As System.Windows.Forms.CheckBox
        PropiedadCheck = sender

        Select Case PropiedadCheck.Name
            Case Is = "cchkRedap"
                If cchkRedap.Checked = True Then
                    Cctp.Checked = False
                End If
                If cchkRedap.Checked = False Then
                    Cctp.Checked = True
                End If
            Case Is = "Cctp"
                If Cctp.Checked = True Then
                    cchkRedap.Checked = False
                End If
                If Cctp.Checked = False Then
                    cchkRedap.Checked = True
                End If
        End Select
        L_Modificacion = True
    End Sub

    ''' <summary>
    ''' Every listed combo marks the form modified, but only a CodPos change triggers a lookup.
    ''' Setting cmbAyuntamiento.Text below re-enters this handler; that name has no case, so it only
    ''' sets the flag again.
    ''' </summary>
    Private Sub HuboModificacion_ComboBox(sender As Object, e As EventArgs) Handles Municipio.TextChanged, cmbcEstadoDigital.TextChanged, RefAutor.TextChanged, CnewDireccion.TextChanged, CnewVia.TextChanged, CodPos.TextChanged, Provincia.TextChanged, cmbAyuntamiento.TextChanged
        L_Modificacion = True

        Dim PropiedadCombo As System.Windows.Forms.ComboBox
        PropiedadCombo = sender
        Dim Codigo_municipio As String

        Select Case PropiedadCombo.Name

            Case Is = "CodPos"
                If CodPos.Text <> "" Then
                    ' The lookup uses both the postal code and the town. A town sharing its code
                    ' with another place still resolves to one row. A result of "NULL" is treated
                    ' as no match and clears the field.
                    Codigo_municipio = LanzarSQL_String("Select codigo_municipio from pueblos where cp='" & Replace(CodPos.Text, "'", "''") & "' and poblacion='" & Replace(Municipio.Text, "'", "''") & "'", "cnColegio")
                    If Codigo_municipio <> "NULL" Then
                        codigoFomento.Text = Codigo_municipio
                    Else
                        codigoFomento.Text = ""
                    End If
                End If
                ' The council name is filled only while cmbAyuntamiento is empty, so a value the
                ' user entered is never overwritten by the lookup.
                If CodPos.Text <> "" AndAlso cmbAyuntamiento.Text = "" Then
                    Dim AYUNTAMIENTO As String
                    AYUNTAMIENTO = LanzarSQL_String("Select ayuntamiento from pueblos where cp='" & Replace(CodPos.Text, "'", "''") & "' and poblacion='" & Replace(Municipio.Text, "'", "''") & "'", "cnColegio")
                    If AYUNTAMIENTO <> "NULL" Then
                        cmbAyuntamiento.Text = AYUNTAMIENTO
                    Else
                        cmbAyuntamiento.Text = ""
                    End If
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Fills the town list for the chosen province just before the drop-down opens. If the province
    ''' is blank, or the fill returns False, the user is told to pick a province first.
    ''' </summary>
    Private Sub CambioMunicipio(sender As Object, e As MouseEventArgs) Handles Municipio.MouseDown
        L_Modificacion = True
        Dim RESULTADO As Boolean
        RESULTADO = True
        If Provincia.Text <> "" Then
            ' The town list is re-queried only when the province differs, ignoring case, from the
            ' one it was last filled for. The cache is updated only when the fill succeeds.
            If UCase(ProvinciaenCombo) <> UCase(Provincia.Text) Then
                RESULTADO = RellenarCombo("Select Poblacion from PUEBLOS WHERE Provincia='" & Replace(Provincia.Text, "'", "''") & "' group by Poblacion  order by Poblacion", Municipio, "cn")
            End If
            If RESULTADO = True Then
                ProvinciaenCombo = UCase(Provincia.Text)
            End If
        Else
            RESULTADO = False
        End If
        If RESULTADO = False Then
            lblmensajes.Text = "Debe indicar primero una Provincia"
            lblmensajes.Visible = True
        End If
    End Sub

    Private Sub CambioCP(sender As Object, e As MouseEventArgs) Handles CodPos.MouseDown
        ' This fill runs on every click, using the cached town name, before the checks below.
        RellenarCombo("Select CP from PUEBLOS where Poblacion = '" & Replace(MunicipioenCombo, "'", "''") & "' group by CP order by CP", CodPos, "cn")
        L_Modificacion = True
        Dim RESULTADO As Boolean
        RESULTADO = True
        If Municipio.Text <> "" Then
            ' Unlike the province handler, the cache here is updated even when the fill returns
            ' False, so the next click with the same town does not retry the query.
            If UCase(MunicipioenCombo) <> UCase(Municipio.Text) Then
                RESULTADO = RellenarCombo("Select CP from PUEBLOS WHERE poblacion='" & Replace(Municipio.Text, "'", "''") & "' group by cp  order by cp", CodPos, "cn")
            End If
            MunicipioenCombo = UCase(Municipio.Text)
        Else
            RESULTADO = False
        End If
        If RESULTADO = False Then
            lblmensajes.Text = "Debe indicar primero un Municipio"
            lblmensajes.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Offers the addresses already stored on contracts with the same postal code, so a repeated
    ''' site address can be picked rather than retyped. It needs CodPos filled first.
    ''' </summary>
    Private Sub CnewDireccion_MouseDown(sender As Object, e As MouseEventArgs) Handles CnewDireccion.MouseDown
        L_Modificacion = True
        Dim RESULTADO As Boolean
        RESULTADO = True
        If CodPos.Text <> "" Then
            If UCase(CPenCombo) <> UCase(CodPos.Text) Then
                RESULTADO = RellenarCombo("Select CnewDireccion from contratos WHERE CodPos='" & Replace(CodPos.Text, "'", "''") & "' group by CnewDireccion  order by CnewDireccion", CnewDireccion, "cn")
            End If
            CPenCombo = UCase(CodPos.Text)
        Else
            RESULTADO = False
        End If
        If RESULTADO = False Then
            lblmensajes.Text = "Debe indicar primero un Código Postal"
            lblmensajes.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' The query must return columns named ccodpropietario, Porcentaje, Cif and Nombre. There is no
    ''' Try here, so a missing column or a failed query raises to the caller.
    ''' </summary>
    Private Sub cargarGridClientes(query As String)

        Dim adaptador As New SqlClient.SqlDataAdapter
        Dim dts As New DataSet
        adaptador = New SqlClient.SqlDataAdapter(query, cnColegio)
        adaptador.Fill(dts)


        gridClientes.DataSource = dts.Tables(0)

        gridClientes.Columns("ccodpropietario").Visible = False
        gridClientes.Columns("Porcentaje").HeaderText = "%"
        gridClientes.Columns("Porcentaje").Width = 45
        gridClientes.Columns("Cif").HeaderText = "CIF."
        gridClientes.Columns("Cif").Width = 100
        gridClientes.Columns("Nombre").HeaderText = "NOMBRE"
        gridClientes.Columns("Nombre").Width = 350

    End Sub
    ''' <summary>
    ''' Owner rows are bound with AllCells auto-sizing, so widths follow the content instead of
    ''' being set per column. CODPROPIETARIO and PORCENTAJE stay in the bound table but are hidden.
    ''' </summary>
    Private Sub cargarGridPropietarios(query As String)


        Dim adaptador As New SqlClient.SqlDataAdapter
        Dim dts As New DataSet
        adaptador = New SqlClient.SqlDataAdapter(query, cnColegio)
        adaptador.Fill(dts)

        GridPropietarios.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        GridPropietarios.DataSource = dts.Tables(0)

        '-------- Columnas a ocultar -------

        GridPropietarios.Columns("CODPROPIETARIO").Visible = False

        ' Names as the query spells them: Mono's DataGridView looks columns up case-sensitively.
        GridPropietarios.Columns("cif").HeaderText = "CIF"
        GridPropietarios.Columns("nombre").HeaderText = "NOMBRE"
        GridPropietarios.Columns("municipio").HeaderText = "MUNICIPIO"
        GridPropietarios.Columns("Direccion").HeaderText = "DIRECCIÓN"
        GridPropietarios.Columns("cp").HeaderText = "CP"
        GridPropietarios.Columns("provincia").HeaderText = "PROVINCIA"
        GridPropietarios.Columns("PORCENTAJE").Visible = False

    End Sub
    Private Sub cargarGridColegiados(query As String)

        Try

            ' The parameter is only the tail of the statement, after the two-table FROM list. The
            ' caller must supply the join condition and any filter, or the result is a cross
            ' product.
            query = "SELECT ccolegiado, CColegiadoOficial, Nombre,Porcentage, ccfecharenuncia0 , " &
                    "SITUACION, cSITUACION,Inhab_Activo,Incom_Activo ,conmusat,musaatplus,ctipopoliza," &
                    "ImporteCobertura,  BonoVisado, cc_clave " &
                    "FROM CONTRATOSCOLEGIADOS, COLEGIADOS " & query

            Dim adaptador As New SqlClient.SqlDataAdapter
            Dim dts As New DataSet
            adaptador = New SqlClient.SqlDataAdapter(query, cnColegio)
            adaptador.Fill(dts)

            GridColegiados.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            GridColegiados.DataSource = dts.Tables(0)
            GridColegiados.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            GridColegiados.Columns("ccolegiado").Visible = False
            GridColegiados.Columns("CColegiadoOficial").HeaderText = "COD."
            GridColegiados.Columns("CColegiadoOficial").Width = 165
            GridColegiados.Columns("Nombre").HeaderText = "NOMBRE"
            GridColegiados.Columns("Nombre").Width = 200
            GridColegiados.Columns("Porcentage").HeaderText = "PART."
            GridColegiados.Columns("Porcentage").Width = 35
            GridColegiados.Columns("ccfecharenuncia0").HeaderText = "F.Renuncia"
            ' The renounce date column starts hidden; pintar_Grid shows it once any row has a date
            ' in it.
            GridColegiados.Columns("ccfecharenuncia0").Visible = False
            GridColegiados.Columns("ccfecharenuncia0").Width = 80
            GridColegiados.Columns("conmusat").HeaderText = "SRC"
            GridColegiados.Columns("conmusat").Width = 30
            GridColegiados.Columns("musaatplus").HeaderText = "MUTUA"
            GridColegiados.Columns("musaatplus").Width = 70
            GridColegiados.Columns("ctipopoliza").HeaderText = "POLIZA"
            GridColegiados.Columns("ctipopoliza").Width = 70
            GridColegiados.Columns("ImporteCobertura").Visible = False
            GridColegiados.Columns("ImporteCobertura").HeaderText = "COBERT."
            GridColegiados.Columns("ImporteCobertura").Width = 70

            GridColegiados.Columns("SITUACION").HeaderText = "ESTADO"
            GridColegiados.Columns("SITUACION").Width = 50
            GridColegiados.Columns("SITUACION").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            GridColegiados.Columns("cSITUACION").HeaderText = "SITUACION"
            GridColegiados.Columns("cSITUACION").Width = 70
            GridColegiados.Columns("cSITUACION").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            GridColegiados.Columns("BonoVisado").HeaderText = "BONO.V."
            GridColegiados.Columns("BonoVisado").Width = 60

            GridColegiados.Columns("cc_clave").Visible = False

            GridColegiados.Columns("Inhab_Activo").HeaderText = "INHABI."
            GridColegiados.Columns("Inhab_Activo").Width = 60

            GridColegiados.Columns("Incom_Activo").HeaderText = "INCOMP."
            GridColegiados.Columns("Incom_Activo").Width = 60

            ' The bonus column is hidden for the two listed provinces; every other college sees
            ' it.
            Select Case UCase(G_ProvinciaColegio)

                Case Is = "CACERES", "TENERIFE"
                    GridColegiados.Columns("BonoVisado").Visible = False

            End Select

        Catch ex As Exception
            ' Failures are logged and not rethrown, so the grid may be left empty or partly
            ' configured.
            AlmacenarERROR("Incidencia-235", ex.Message, "Cargar grid contratos-colegiados ", False)
        End Try

    End Sub


    ''' <summary>
    ''' Colours each member row by status after GridColegiados is bound; cell reads by name fail
    ''' unless cargarGridColegiados supplied these columns. The checks run in order and each only
    ''' sets a colour, so a later match wins. For example, a row with SITUACION "Baja" turns red,
    ''' but if it also has a renounce date it ends up Chocolate.
    ''' </summary>
    Private Sub pintar_Grid()
        Try

            Dim row As DataGridViewRow
            For Each row In GridColegiados.Rows
                ' For the three listed provinces the conmusat coverage check is skipped; elsewhere
                ' a non-null False value marks the row red.
                Select Case UCase(G_ProvinciaColegio)
                    Case Is = "ALICANTE",
                        "BADAJOZ",
                        "TENERIFE"
                    Case Else
                        If IsDBNull(row.Cells("conmusat").Value) = False Then
                            If row.Cells("conmusat").Value <> True Then
                                row.DefaultCellStyle.ForeColor = Color.Red
                            End If
                        End If
                End Select


                If IsDBNull(row.Cells("Incom_Activo").Value) = False Then
                    If row.Cells("Incom_Activo").Value = True Then
                        row.DefaultCellStyle.ForeColor = Color.Red
                    End If
                End If

                If IsDBNull(row.Cells("Inhab_Activo").Value) = False Then
                    If row.Cells("Inhab_Activo").Value = True Then
                        row.DefaultCellStyle.ForeColor = Color.Red
                    End If
                End If

                If IsDBNull(row.Cells("SITUACION").Value) = False Then
                    ' Any state other than ALTA, compared without regard to case, marks the row
                    ' red.
                    If UCase(row.Cells("SITUACION").Value) <> "ALTA" Then
                        row.DefaultCellStyle.ForeColor = Color.Red
                    End If
                End If

                If IsDBNull(row.Cells("CSITUACION").Value) = False Then
                    If UCase(row.Cells("CSITUACION").Value) = "NO EJERCIENTE" Or UCase(row.Cells("CSITUACION").Value) = "DEUDOR" Or UCase(row.Cells("CSITUACION").Value) = "NO VISAR" Then
                        row.DefaultCellStyle.ForeColor = Color.Red
                    End If
                End If

                If IsDBNull(row.Cells("ccfecharenuncia0").Value) = False Then
                    If IsDate(row.Cells("ccfecharenuncia0").Value) Then
                        ' Showing the column inside the loop is harmless to repeat, and it is
                        ' never hidden again here. Once one row has a date, the column stays
                        ' visible until the grid is reloaded.
                        GridColegiados.Columns("ccfecharenuncia0").Visible = True
                        row.DefaultCellStyle.ForeColor = Color.Chocolate
                    End If
                End If
            Next

        Catch ex As Exception
            ' Any error in a cell read stops the colouring at that row and is only logged.
            AlmacenarERROR("Incidencia-236", ex.Message, "contratos GridColegiados_CellFormatting", False)
        End Try
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles cmdImprimir.Click
        Process.Start("http://ayuda.example/c02-02-00-contrato/")
    End Sub
    Private Sub CmdSalir_Click(sender As Object, e As EventArgs) Handles CmdSalir.Click
        Salir()
    End Sub
    ''' <summary>
    ''' Shared by the exit button and the menu item so that both close the form the same way.
    ''' </summary>
    Private Sub Salir()
        Me.Close()
    End Sub
    Private Sub SalirToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles SalirToolStripMenuItem2.Click
        Salir()
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles cmdEstadistica.Click
        Abrir_Form_Estadistica()
    End Sub
    ''' <summary>
    ''' Opens the statistics dialog for the current contract, seeded with this form's measurements.
    ''' Any value that is not numeric is passed as 0, so the dialog never receives blank or text
    ''' figures. The dialog is modal and is disposed as soon as it closes.
    ''' </summary>
    Private Sub Abrir_Form_Estadistica()
        Dim buscador As New festadisticaCinternos
        buscador.Text = Me.Text
        buscador.L_NContrato = L_ncontrato
        buscador.FormContrato = Me
        buscador.txtEsTColegiado.Text = CodExpediente.Text
        If IsNumeric(SUPERFICIE.Text) = True Then
            buscador.TColegiado49.Text = SUPERFICIE.Text
        Else
            buscador.TColegiado49.Text = 0
        End If


        If IsNumeric(PRESUPUESTO.Text) = True Then
            buscador.TColegiado53.Text = PRESUPUESTO.Text
        Else
            buscador.TColegiado53.Text = 0
        End If


        If IsNumeric(PEMseguridad.Text) = True Then
            buscador.TColegiado66.Text = PEMseguridad.Text
        Else
            buscador.TColegiado66.Text = 0
        End If


        If IsNumeric(VOLUMEN.Text) = True Then
            buscador.Volumen.Text = VOLUMEN.Text
        Else
            buscador.Volumen.Text = 0
        End If

        buscador.MostrarEstadistica("Select * from ESTADISTICA WHERE ENCONTRATO=" & L_ncontrato)

        buscador.ShowDialog()
        buscador.Dispose()
    End Sub

    ''' <summary>
    ''' Only the "DIGITAL" type, compared without regard to case, is handled: it returns "D-", the
    ''' year, a slash, then the code passed through PonerrellenocadIzq with width 5 and "0". Any
    ''' other type returns an empty string.
    ''' </summary>
    Function ConvertirCodigo(ByVal tipo As String, ByVal Codigo As String, ByVal ANIO As String) As String
        Dim Salida As String, CodigoCanonico As String
        Dim Codigonumerico As Long
        CodigoCanonico = ""
        Salida = ""
        Codigonumerico = 0
        Select Case UCase(tipo)
            Case Is = "DIGITAL"
                CodigoCanonico = "D-" & ANIO & "/"
                Salida = PonerrellenocadIzq(Codigo, 5, "0")

        End Select
        Return CodigoCanonico & Salida
    End Function
    ''' <summary>
    ''' Returns the next code for a counter type: the prefix C-, V- or E- with the server year and a
    ''' slash, then a five-digit sequence. The sequence continues from the highest stored code in
    ''' the current period.
    ''' </summary>
    Function CalcularCodigo(ByVal tipo As String) As String
        Dim Salida As String, CodigoCanonico As String
        Dim Codigonumerico As Long
        Dim N As String
        Dim SQL As String
        Salida = ""
        Codigonumerico = 0
        Select Case UCase(tipo)
            Case Is = "EXPEDIENTE"
                Select Case UCase(G_ProvinciaColegio)
                    Case Is = "TENERIFE"
                        ' The Tenerife college counts from a fixed start instead of the first of
                        ' the year.
                        SQL = "SELECT MAX(CODEXPEDIENTE) FROM CONTRATOS where fechacontrato>'14/3/2017'"
                    Case Else
                        SQL = "SELECT MAX(CODEXPEDIENTE) FROM CONTRATOS where fechacontrato>'1/1/" & Year(G_FechaServidor_S) & "'"
                End Select
                CodigoCanonico = "C-" & Year(G_FechaServidor_S) & "/"
            Case Is = "VISADO"
                Select Case UCase(G_ProvinciaColegio)
                    Case Is = "TENERIFE"
                        SQL = "SELECT TOP(1) CODVISADO FROM CONTRATOS where FECHAVISADO>'14/3/2017' ORDER BY CODVISADO DESC"
                    Case Else
                        SQL = "SELECT TOP(1) CODVISADO FROM CONTRATOS where FECHAVISADO>'1/1/" & Year(G_FechaServidor_S) & "' ORDER BY CODVISADO DESC"
                End Select
                CodigoCanonico = "V-" & Year(G_FechaServidor_S) & "/"
            Case Is = "OBRA"
                SQL = "SELECT MAX(cCodigoobra) FROM CONTRATOS where fechacontrato>'1/1/" & Year(G_FechaServidor_S) & "'"
                CodigoCanonico = "E-" & Year(G_FechaServidor_S) & "/"
        End Select
        Try

            Dim Adaptador As New SqlClient.SqlCommand
            Dim tablaDatos As New DataTable
            Adaptador = New SqlCommand(SQL, cnColegio)
            tablaDatos.Load(Adaptador.ExecuteReader)
            ' The query yields at most one row; the loop keeps its first column only when that
            ' column is not null.
            For Each fila As DataRow In tablaDatos.Rows
                If IsDBNull(fila(0)) = False Then
                    Salida = fila(0)
                End If
            Next

            N = "00001"
            ' Only a 12-character code, such as a prefix of seven characters plus five digits, is
            ' continued. For example, a stored code ending in 00041 makes N 00042. An empty, short
            ' or non-numeric result restarts at 00001.
            If Salida <> "" And Len(Salida) = 12 Then
                N = Microsoft.VisualBasic.Strings.Right(Salida, 5)
                If IsNumeric(N) = True Then
                    Codigonumerico = N
                    Codigonumerico = Codigonumerico + 1
                    N = PonerrellenocadIzq(Codigonumerico, 5, 0)
                End If
            End If
            ' The result is assigned only after the query succeeds. With the empty Catch, any
            ' failure, including a type that matches no case and so leaves SQL unset, makes the
            ' function return Nothing.
            CalcularCodigo = CodigoCanonico & N
            tablaDatos = Nothing
            Adaptador = Nothing
        Catch ex As Exception
        End Try

        Return CalcularCodigo

    End Function

    ''' <summary>
    ''' Saves the contract and, only when Almacenar reports success, releases the lock and reloads
    ''' it from the database. On a failed save the form keeps its current state and lock.
    ''' </summary>
    Public Sub Actualizar()

        Cursor = Cursors.WaitCursor
        If Almacenar() = True Then
            DesbloquearContrato()

            RECARGAR_CONTRATO()
        End If
        Cursor = Cursors.Default

    End Sub

End Class

''' <summary>
''' Lists the letters stored in AvisosCartas, joined with their owner, member and contract, and
''' filtered by a date range, file code, printed and paid state and names. The user can tick the
''' printed and paid flags, delete a letter, print it or open its contract. BuscarAvisosCartas
''' builds the SQL from the filter controls and hands it to CargarGrid, which binds the result and
''' sets up columns by position, so the SELECT column order and the grid column indexes must stay in
''' step. Every search path ends in BuscarAvisosCartas, whether it starts from a button, Enter in a
''' filter box, a deletion or the pending-letters batch. G_ProvinciaColegio and its prefix decide
''' which controls and columns show and which generator prints a letter.
''' </summary>
Public Class C_Reclamacion_Cartas
    ''' <summary>
    ''' Stays False until CargarGrid first binds and formats the grid, so CellValueChanged writes
    ''' nothing to the database before then; once set it is never reset.
    ''' </summary>
    Dim L_GridCargadoOk As Boolean = False

    Private Sub C_Reclamacion_Cartas_HandleCreated(sender As Object, e As EventArgs) Handles Me.HandleCreated
        Select Case G_ProvinciaColegio_Prefijo
            Case "BU"
                Me.lblPagado.Visible = True
                Me.cmbPagado.Visible = True
                Me.CmbImpreso.Text = "Todos"
        End Select
    End Sub
    Private Sub C_Reclamacion_Cartas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set before the first search so that search uses this lower bound.
        Me.DtpFini.Value = "01/01/2015"
        Me.BuscarAvisosCartas()
        ' Runs after the first search, so the record count that CargarGrid wrote is cleared at
        ' startup.
        Me.lblMensajes.Text = ""

        ' The province controls are hidden here and re-shown per province below, which overrides
        ' what HandleCreated made visible; the paid filter comes back only when the province is
        ' BURGOS.
        Me.CmdImpPendientes.Visible = False
        Me.lblPagado.Visible = False
        Me.cmbPagado.Visible = False

        Select Case UCase(G_ProvinciaColegio)
            Case "HUESCA", "BADAJOZ", "LEON", "ALAVA"
                Me.CmdImpPendientes.Visible = True
            Case "BURGOS"
                Me.lblPagado.Visible = True
                Me.cmbPagado.Visible = True
                Me.CmbImpreso.Text = "Todos"
        End Select
    End Sub
    ''' <summary>
    ''' Runs the query on connection cn, binds its first table and then sets up columns purely by
    ''' index: 0 id, 1 file code, 2 owner, 3 member, 4 emission date, 5 amount, 6 model, 7 printed,
    ''' 8 notice number, 9 origin invoice, 10 paid. Any failure is logged and leaves L_GridCargadoOk
    ''' as it was, including a result with fewer than eleven columns.
    ''' </summary>
    Sub CargarGrid(ByVal query As String)
        Try
            Dim sda As New SqlClient.SqlDataAdapter
            Dim ds As New DataSet
            Dim miNotif As String = "Numero Aviso"
            Dim miMinuta As String = "Minuta"
            sda = New SqlClient.SqlDataAdapter(query, cn)
            sda.Fill(ds)
            midatagrid.DataSource = ds.Tables(0)

            ' The paid column is hidden by default and shown again only for BURGOS. Columns 8 and
            ' 9 are not touched for BURGOS, so they keep the visibility they already had.
            midatagrid.Columns(10).Visible = False

            Select Case UCase(G_ProvinciaColegio)
                Case "BURGOS"
                    midatagrid.Columns(10).Visible = True
                Case "ALAVA"
                    midatagrid.Columns(8).Visible = True
                    midatagrid.Columns(9).Visible = True
                Case "LEON", "NAVARRA"
                    midatagrid.Columns(8).Visible = False
                    midatagrid.Columns(9).Visible = True
                Case Else
                    midatagrid.Columns(8).Visible = False
                    midatagrid.Columns(9).Visible = False
            End Select
            midatagrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            midatagrid.Columns(0).Visible = False
            midatagrid.Columns(1).HeaderText = "Expediente"
            midatagrid.Columns(2).HeaderText = "Propietario"
            midatagrid.Columns(3).HeaderText = "Colegiado"
            midatagrid.Columns(4).HeaderText = "Fecha emisión"
            midatagrid.Columns(5).HeaderText = "Importe"
            midatagrid.Columns(6).HeaderText = "Modelo"
            midatagrid.Columns(7).HeaderText = "Impreso"
            midatagrid.Columns(8).HeaderText = miNotif
            midatagrid.Columns(9).HeaderText = miMinuta
            midatagrid.Columns(10).HeaderText = "Pagado"

            ' Format c shows the amount as currency in the current culture.
            midatagrid.Columns(5).DefaultCellStyle.Format = "c"
            midatagrid.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            midatagrid.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            midatagrid.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Columns 7 and 10 stay editable so the printed and paid check boxes can be toggled,
            ' and those edits reach CellValueChanged.
            midatagrid.Columns(1).ReadOnly = True
            midatagrid.Columns(2).ReadOnly = True
            midatagrid.Columns(3).ReadOnly = True
            midatagrid.Columns(4).ReadOnly = True
            midatagrid.Columns(5).ReadOnly = True
            midatagrid.Columns(6).ReadOnly = True


            lblMensajes.Text = "Registros encontrados: " & midatagrid.Rows.Count
            ' Set only after every column step above has succeeded.
            L_GridCargadoOk = True
        Catch ex As Exception
            AlmacenarERROR("Incidencia-286", ex.Message, "CargarGrid - Reclamaciones Propiedad", False)
        End Try
    End Sub

    Private Sub CmdBuscar_Click(sender As Object, e As EventArgs) Handles CmdBuscar.Click
        Me.BuscarAvisosCartas()
    End Sub
    Private Sub CmdSalir_Click(sender As Object, e As EventArgs) Handles CmdSalir.Click
        Me.Close()
    End Sub
    Private Sub midatagrid_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles midatagrid.CellContentDoubleClick

    End Sub

    ''' <summary>
    ''' Writes both flags of the edited row back to AvisosCartas, whichever column changed. For
    ''' example, a row with printed ticked and paid unticked sends ACImpreso= 1, ACPagado= 0. A
    ''' DBNull flag cell leaves its local at False. A LanzarSQL result of zero or less is reported
    ''' to the user.
    ''' </summary>
    Private Sub midatagrid_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles midatagrid.CellValueChanged
        If L_GridCargadoOk = True Then
            Dim Nid As String
            Dim conValor As Boolean
            Dim Npag As Boolean

            Try
                If Not IsDBNull(midatagrid.Rows(e.RowIndex).Cells("id").Value) Then Nid = midatagrid.Rows(e.RowIndex).Cells("id").Value
                If Not IsDBNull(midatagrid.Rows(e.RowIndex).Cells("ACImpreso").Value) Then conValor = midatagrid.Rows(e.RowIndex).Cells("ACImpreso").Value
                If Not IsDBNull(midatagrid.Rows(e.RowIndex).Cells("ACPagado").Value) Then Npag = midatagrid.Rows(e.RowIndex).Cells("ACPagado").Value
                ' Comprobamos que se ha modificado el campo deseado de la fila actual
                Dim valor As Integer
                Dim valPag As Integer

                If conValor = True Then valor = 1 Else valor = 0
                If Npag = True Then valPag = 1 Else valPag = 0
                If LanzarSQL("UPDATE AvisosCartas SET ACImpreso= " & valor & ", ACPagado= " & valPag & " WHERE  id=" & Nid, "cn") > 0 Then
                Else
                    MsgBox("No se grabó correctamente la acción")
                End If

            Catch ex As Exception
                AlmacenarERROR("Incidencia-191-8", ex.Message, "AvisosCartas - midatagrid_CellValueChanged", False)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Commits a pending check-box edit at once, so CellValueChanged fires on the click itself
    ''' instead of when the user leaves the cell.
    ''' </summary>
    Private Sub midatagrid_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles midatagrid.CurrentCellDirtyStateChanged
        If midatagrid.IsCurrentCellDirty Then
            midatagrid.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' Builds the search from the filter controls: a fixed join with the emission date BETWEEN the
    ''' two picker texts, plus optional conditions gathered in Sql_condic, sorted by newest notice
    ''' number first. Text filters have single quotes doubled before they are embedded, and an empty
    ''' field adds no condition.
    ''' </summary>
    Sub BuscarAvisosCartas()
        Dim FF_I As String
        Dim Ff_F As String

        Dim varCodExpediente As String
        Dim varImpreso As String
        Dim varPagado As String
        Dim NomPropietario As String
        Dim NomColegiado As String
        Dim sSQL As String = ""
        Dim Sql_condic As String = ""

        FF_I = Me.DtpFini.Text
        Ff_F = Me.DtpFfin.Text
        varCodExpediente = Me.TxtCodExpediente.Text
        varImpreso = Me.CmbImpreso.Text
        varPagado = Me.cmbPagado.Text
        NomPropietario = Me.TxtPropietario.Text
        NomColegiado = Me.TxtColegiado.Text
        Try
            sSQL = "SELECT avisoscartas.id,codexpediente, PROPIETARIOS.Nombre, COLEGIADOS.Nombre, ACFechaEmision, ACImporte, ACModelo, ACImpreso, acNumAviso,acFacturaOrigen,acpagado " & _
                   " FROM AvisosCartas, Propietarios, Colegiados, CONTRATOS " & _
                   " WHERE ACCodPropietario = CodPropietario And ACCColegiado = CColegiado" & _
                   " And ACNContrato = ncontrato" & _
                   " AND ACFechaEmision BETWEEN '" & FF_I & "' AND '" & Ff_F & "'"


            If Not varCodExpediente = "" Then Sql_condic = Sql_condic & " AND CodExpediente= '" & Replace(varCodExpediente, "'", "''") & "'"
            Select Case UCase(varImpreso)
                Case "SI"
                    Sql_condic = Sql_condic & " AND ACImpreso=1"
                Case "NO"
                    Sql_condic = Sql_condic & " AND ACImpreso=0"
            End Select

            ' The paid filter applies only for prefix BU, the same case in which HandleCreated
            ' shows cmbPagado.
            Select Case variables.G_ProvinciaColegio_Prefijo
                Case "BU"
                    Select Case UCase(varPagado)
                        Case "SI"
                            Sql_condic = Sql_condic & " AND ACPagado=1"
                        Case "NO"
                            Sql_condic = Sql_condic & " AND ACPagado=0"
                    End Select
            End Select


            ' The % wildcards on both sides match the text anywhere in the name, so typing Gar
            ' matches both García and Ortegar.
            If Not NomPropietario = "" Then Sql_condic = Sql_condic & " AND Propietarios.Nombre LIKE '%" & Replace(NomPropietario, "'", "''") & "%'"
            If Not NomColegiado = "" Then Sql_condic = Sql_condic & " AND Colegiados.Nombre LIKE '%" & Replace(NomColegiado, "'", "''") & "%'"
            sSQL = sSQL & Sql_condic & " ORDER BY acNumAviso DESC"

            CargarGrid(sSQL)
        Catch ex As Exception
            AlmacenarERROR("Incidencia-192", ex.Message, "FrmAvisosCartas CmdBuscar_Click", False)
        End Try
    End Sub
    ''' <summary>
    ''' Prints the letter in the current row. Each listed province has its own generator, which
    ''' returns a file path that Process.Start opens in its associated application. Other provinces
    ''' go to imprimir_AvisosPropietarios_v1 with a one-row query and a new temporary pdf path. With
    ''' no current row, nothing happens.
    ''' </summary>
    Private Sub CmdImprimir_Click(sender As Object, e As EventArgs) Handles CmdImprimir.Click
        Try
            If Not midatagrid.CurrentRow Is Nothing Then
                Dim i As Integer = midatagrid.CurrentRow.Index
                Dim miRutaFicheroGenerado As String = ""

                Select Case UCase(G_ProvinciaColegio)

                    Case "ASTURIAS"
                        miRutaFicheroGenerado = GenerarReclamacionesAS(midatagrid.Rows(i).Cells("id").Value, G_PathReportsNET_temporales)
                        Process.Start(miRutaFicheroGenerado)

                    Case "HUESCA"
                        miRutaFicheroGenerado = GenerarReclamaciones(midatagrid.Rows(i).Cells("id").Value, G_PathReportsNET_temporales)
                        Process.Start(miRutaFicheroGenerado)

                    Case "BADAJOZ"
                        miRutaFicheroGenerado = GenerarReclamacionesBZ(midatagrid.Rows(i).Cells("id").Value, G_PathReportsNET_temporales)
                        Process.Start(miRutaFicheroGenerado)

                    Case "LEON"
                        miRutaFicheroGenerado = GenerarReclamacionesLE(midatagrid.Rows(i).Cells("id").Value, G_PathReportsNET_temporales)
                        Process.Start(miRutaFicheroGenerado)

                    Case "CORDOBA"
                        miRutaFicheroGenerado = GenerarReclamacionesCO(midatagrid.Rows(i).Cells("id").Value, G_PathReportsNET_temporales)
                        Process.Start(miRutaFicheroGenerado)

                    Case "ALAVA"
                        miRutaFicheroGenerado = GenerarReclamacionesVI(midatagrid.Rows(i).Cells("id").Value, G_PathReportsNET_temporales)
                        Process.Start(miRutaFicheroGenerado)

                    Case "LA RIOJA"
                        miRutaFicheroGenerado = GenerarReclamacionesLO(midatagrid.Rows(i).Cells("id").Value, G_PathReportsNET_temporales)
                        Process.Start(miRutaFicheroGenerado)

                    Case Else
                        Dim queRutaImagen As String = NuevoFicheroTemporal("pdf")
                        imprimir_AvisosPropietarios_v1("SELECT * FROM AVISOSCARTAS WHERE id=" & midatagrid.Rows(i).Cells("id").Value, queRutaImagen, "Factura_NORRAVIA_v1.png", True)
                End Select
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-202", ex.Message, "RECLAMACION CARTAS - CmdImprimir_Click", False)
        End Try
    End Sub
    ''' <summary>
    ''' Asks for confirmation, runs the pending-letter batch and then searches again so the grid
    ''' reflects the batch. The button is visible only for HUESCA, BADAJOZ, LEON and ALAVA.
    ''' </summary>
    Private Sub CmdImpPendientes_Click(sender As Object, e As EventArgs) Handles CmdImpPendientes.Click
        Dim Cadena As String = ""
        Cadena = "Se van a imprimir todas las cartas pendientes hasta la fecha: " & G_FechaServidor_S & vbNewLine _
            & "Serán marcadas como impresas para no generar en futuras impresiones" & vbNewLine _
            & "¿Desea generar las cartas pendientes?"
        If MsgBox(Cadena, MsgBoxStyle.OkCancel, "Generar cartas pendientes") = MsgBoxResult.Ok Then
            BuscarCartasReclamacionPropiedad()
            BuscarAvisosCartas()
        End If

    End Sub
    ''' <summary>
    ''' Enter runs the search, and setting Handled stops the key from being processed any further.
    ''' </summary>
    Private Sub TxtCodExpediente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodExpediente.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            Me.BuscarAvisosCartas()
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Keys.Enter and Keys.Return have the same code, so this works the same way as the text boxes.
    ''' </summary>
    Private Sub CmbImpreso_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbImpreso.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            Me.BuscarAvisosCartas()
            e.Handled = True
        End If
    End Sub
    Private Sub TxtPropietario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtPropietario.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            Me.BuscarAvisosCartas()
            e.Handled = True
        End If
    End Sub
    Private Sub TxtColegiado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtColegiado.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            Me.BuscarAvisosCartas()
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Deletes the current row's letter after confirmation and reads the id and message values by
    ''' column index. The value 1 is MsgBoxResult.Ok. On success the grid is reloaded. Errors are
    ''' logged, including a null CurrentRow when there is no current row.
    ''' </summary>
    Private Sub CmdBorrar_Click(sender As Object, e As EventArgs) Handles CmdBorrar.Click
        Try
            Dim midatoscol As String
            Dim midatospro As String
            Dim midatosnumav As String
            Dim id As String


            Dim i As Integer = midatagrid.CurrentRow.Index
            midatoscol = midatagrid.Rows(i).Cells(1).Value
            midatospro = midatagrid.Rows(i).Cells(2).Value
            midatosnumav = midatagrid.Rows(i).Cells(4).Value

            id = midatagrid.Rows(i).Cells(0).Value

            If MsgBox("Va a proceder a BORRAR la carta " & midatosnumav & " del Expediente: " & midatoscol & " al propietario: " & midatospro & vbNewLine & "¿Desea Continuar", MsgBoxStyle.OkCancel) = 1 Then
                If LanzarSQL("Delete from AvisosCartas where id = " & id, "cn") > 0 Then
                    Me.BuscarAvisosCartas()
                Else
                    MsgBox("No se eliminó la carta")
                End If
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-289", ex.Message, "ERROR AL BORRAR DEL GRID DE RECLAMACIONES", False)
        End Try
    End Sub
    Private Sub midatagrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles midatagrid.CellContentClick
    End Sub
    ''' <summary>
    ''' Opens the contract for the double-clicked row's file code as an MDI child, and RowIndex
    ''' &gt;= 0 skips the header row. This form closes and the contract is shown only when
    ''' MostrarContrato returns True.
    ''' </summary>
    Private Sub midatagrid_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles midatagrid.CellDoubleClick
        If midatagrid.RowCount > 0 AndAlso e.RowIndex >= 0 Then
            Dim Texto_codExpediente As String = midatagrid.Rows(e.RowIndex).Cells(1).Value
            Dim fichaExpe As New fCONTRATOS
            fichaExpe.MdiParent = FORM_PRINCIPAL
            If fichaExpe.MostrarContrato("Select * from contratos WHERE codexpediente='" & Replace(Texto_codExpediente, "'", "''") & "'") = True Then
                Me.Close()
                fichaExpe.Show()

            End If
        End If
    End Sub

End Class

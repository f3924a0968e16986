' Runs the member record form's actions: deleting the record, logging status changes, filling the
' dependent address combos, working out a new official member code, managing the members linked to
' a company-type record, listing fee entries and opening contact links. Nearly every query is
' keyed by the internal code in tcolegiado0 through CLng, so that box must hold a saved numeric
' code before these actions run. Queries go through LanzarSQL, LanzarSQL_Long and LanzarSQL_String
' with "cn", or straight through SqlCommand and SqlDataAdapter on cn. Failures are mostly passed
' to AlmacenarERROR instead of being raised. The msfcolegiados2 grid is filled by
' MostrarPaneldeSociedad, read by the add and remove handlers, and refilled by them after each
' change.
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports iTextSharp.text.pdf
Imports System
Imports System.Data


Partial Public Class fcolegiados
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sends to the same EliminarColegiado routine as the menu item, so the confirmation and
    ''' logging stay the same on both paths.
    ''' </summary>
    Private Sub eliminar_Click(sender As System.Object, e As System.EventArgs)
        EliminarColegiado()
    End Sub
#Region "F_COMPROBARSITIENEZURICH"
    ''' <summary>
    ''' Only warns when the member has no row in COLEGIADOS_DORTENO and never blocks saving.
    ''' </summary>
    Private Sub f_ComprobarSiTieneDorteno()
        'Si tiene la opcion de dorteno activa, verificamos que se hayan configurado los datos de colegiados Dorteno
        Dim consultaSQLDorteno As String = "select count(ccolegiado) from [COLEGIADOS_DORTENO] where ccolegiado=" & CLng(Me.tcolegiado0.Text)
        ' A count of zero means the member has no row in COLEGIADOS_DORTENO. Any other count skips
        ' the warning.
        Dim ExisteAltaDorteno As Long = LanzarSQL_Long(consultaSQLDorteno, "cn")
        If ExisteAltaDorteno = 0 Then
            MsgBox(" ¡¡¡ Atención !!! el Colegiado tiene activo CATALANA OCCIDENTE, pero no ha dado de alta sus datos en la pestaña 'OTROS DATOS'::'CATALANA OCCIDENTE' Revise esas opciones", MsgBoxStyle.Exclamation)
        End If
    End Sub
#End Region
    Private Sub EliminarToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles EliminarToolStripMenuItem.Click
        EliminarColegiado()
    End Sub
    ''' <summary>
    ''' Asks for confirmation and then deletes by the internal code. A result above zero counts as
    ''' success. In that case the deletion is logged with the official code, the name and the
    ''' current user, and the form closes. Otherwise the warning label is shown and the form stays
    ''' open.
    ''' </summary>
    Private Sub EliminarColegiado()
        Dim resp As String
        resp = MsgBox("¿Quiere borrar realmente?", MsgBoxStyle.YesNo)
        If resp = vbYes Then
            Dim consultaSQL As String
            ' CLng throws if tcolegiado0 is empty or not numeric. Only a saved record can be
            ' deleted.
            consultaSQL = "Delete from colegiados where ccolegiado=" & CLng(Me.tcolegiado0.Text)
            Dim res As Long = LanzarSQL(consultaSQL, "cn")
            If res > 0 Then
                AlmacenarERROR("Incidencia-388", "Eliminado ok un colegiado: (" & tcolegiado1.Text & ") " & tcolegiado2.Text & " CCOLEGIADOINTERNO:" & tcolegiado0.Text & " eliminado por el usuario : " & G_Usuario_Nombre, "ELIMINAR-COLEGIADO", False)
                ' Closing only after the log call means the logged text still reads the values
                ' that were on screen.
                Me.Close()
            Else
                label.Text = "¡¡¡ NO SE ELIMINÓ EL REGISTRO ACTUAL !!!"
                Me.label.Visible = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds one INSERT for colegiado_movcolegiado from the form's current status fields. The
    ''' estado field is set on both branches, so the column list is never empty and an insert is
    ''' always attempted. Example: Baja checked, situation "X", no category and type "Acreditado"
    ''' gives columns (estado,situacion,tipoprofesional, fechacambio, ccolegiado) with values
    ''' ('Baja','X','Acreditado','&lt;server date&gt;',&lt;internal code&gt;).
    ''' </summary>
    Private Sub grabar_registroMovimiento()
        'se ha dado de alta y por lo tanto grabamos el movimiento
        Dim consultaSQL, camposinsert, valoresinsert, coma, consultaSQL_ZONAS As String
        Dim EncontrojunadiferenciaACambiar As Boolean
        consultaSQL = ""
        camposinsert = ""
        valoresinsert = ""
        coma = ""
        EncontrojunadiferenciaACambiar = False
        Try
            consultaSQL = "INSERT INTO colegiado_movcolegiado ("
            If OSituacion1.Checked = True Then
                camposinsert = "estado"
                valoresinsert = "'Baja'"
                ' coma stays empty until the first column is written, so no column is preceded by
                ' a stray separator.
                coma = ","
            Else
                camposinsert = "estado"
                valoresinsert = "'Alta'"
                coma = ","
            End If

            'Ultima SITUACION
            If cmbcSituacion.Text <> "" Then
                camposinsert = camposinsert & coma & "situacion"
                ' Single quotes in the combo text are doubled so the value stays inside its SQL
                ' string literal.
                valoresinsert = valoresinsert & coma & "'" & Replace(cmbcSituacion.Text, "'", "''") & "'"
                coma = ","
            End If
            'CATEGORIA EJERCIENTE
            If Me.cmbEjerciente.Text <> "" Then
                camposinsert = camposinsert & coma & "Categoria"
                valoresinsert = valoresinsert & coma & "'" & Replace(cmbEjerciente.Text, "'", "''") & "'"
                coma = ","
            End If

            'TIPO-PROFESIONAL
            If cboAcreditado.Text <> "" Then
                camposinsert = camposinsert & coma & "tipoprofesional"
                valoresinsert = valoresinsert & coma & "'" & Replace(cboAcreditado.Text, "'", "''") & "'"
                coma = ","
            End If

            ' The date and the internal code are added last, once there is at least one status
            ' column.
            If camposinsert <> "" Then
                EncontrojunadiferenciaACambiar = True
                camposinsert = camposinsert & ", fechacambio"
                valoresinsert = valoresinsert & ",'" & G_FechaServidor_S & "'"
                camposinsert = camposinsert & ", ccolegiado"
                valoresinsert = valoresinsert & "," & CLng(tcolegiado0.Text)
                consultaSQL = consultaSQL & camposinsert & ") VALUES (" & valoresinsert & ")"
            End If
            'hacemos el insert directo porque no vamos a esperar confirmacion
            If EncontrojunadiferenciaACambiar = True Then
                Dim rr As Long = LanzarSQL(consultaSQL, "cn")
                If rr > 0 Then
                Else
                    ' A failed insert is only logged with the full statement. The user sees no
                    ' message and the save flow carries on.
                    AlmacenarERROR("Incidencia-71", "No se grabó el moviminto de un colegiado en Alta: " & consultaSQL, "COLEGIADOS-grabar_registroMovimiento", False)
                End If
            End If
        Catch ex As Exception
            ' Exceptions, such as CLng failing on an empty internal code, are logged the same way
            ' and not raised again.
            AlmacenarERROR("Incidencia-71", "No se grabó el moviminto de un colegiado en Alta: " & consultaSQL & ex.Message, "COLEGIADOS-grabar_registroMovimiento", False)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the town list from PUEBLOS for the chosen province just before the list opens.
    ''' ProvinciaenCombo remembers which province the combo was last filled for, so the query only
    ''' runs again when the province changes. The label warning shows when no province is chosen or
    ''' when RellenarCombo returns False.
    ''' </summary>
    Private Sub cbpoblacion1_MouseDown(sender As Object, e As MouseEventArgs) Handles Cbpoblacion1.MouseDown
        Dim tratarenblanco As Boolean = True
        If CboProvincia_Principal.Text <> "" Then
            If ProvinciaenCombo <> CboProvincia_Principal.Text Then
                tratarenblanco = RellenarCombo("Select Poblacion from PUEBLOS WHERE Provincia='" & Replace(CboProvincia_Principal.Text, "'", "''") & "' group by Poblacion  order by Poblacion", Me.Cbpoblacion1, "cn")
            End If
            ' Updated even when the fill returned False, so the next click with the same province
            ' skips the query and shows no warning.
            ProvinciaenCombo = CboProvincia_Principal.Text
        Else
            tratarenblanco = False
        End If
        If tratarenblanco = False Then
            Me.label.Text = "Debe indicar primero una Provincia"
            Me.label.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Works like the town handler one level down. Postal codes are loaded for the chosen town,
    ''' filtered by town name only and not by province. MunicipioenCombo caches the town last used.
    ''' </summary>
    Private Sub cbocp1_MouseDown(sender As Object, e As MouseEventArgs) Handles cbocp1.MouseDown
        Dim tratarenblanco As Boolean = True
        If Cbpoblacion1.Text <> "" Then
            If MunicipioenCombo <> Cbpoblacion1.Text Then
                tratarenblanco = RellenarCombo("Select CP from PUEBLOS WHERE poblacion='" & Replace(Cbpoblacion1.Text, "'", "''") & "' group by cp  order by cp", Me.cbocp1, "cn")
            End If
            MunicipioenCombo = Cbpoblacion1.Text
        Else
            tratarenblanco = False
        End If
        If tratarenblanco = False Then
            Me.label.Text = "Debe indicar primero una Población"
            Me.label.Visible = True
        End If
    End Sub
    Private Sub cmbEscuelaUniversitaria_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbEscuelaUniversitaria.SelectedIndexChanged
        ' Copies the chosen school's text into tColegiado52, which is the field that holds the
        ' value.
        tColegiado52.Text = cmbEscuelaUniversitaria.Text
    End Sub

    Private Sub FichaDatosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FichaDatosToolStripMenuItem.Click
        ImprimirCertificadoColegiadooSociedad()
    End Sub
    ''' <summary>
    ''' Both branches use the same SELECT. The CSocio check only decides which certificate routine
    ''' receives it, the company one (with False) or the personal one.
    ''' </summary>
    Private Sub ImprimirCertificadoColegiadooSociedad()
        Dim consultaSQL As String
        If CSocio.Checked = True Then
            consultaSQL = "SELECT * FROM colegiados WHERE  CColegiado=" & CLng(Me.tcolegiado0.Text)
            Imprimir_CertificadoSociedad(consultaSQL, False)
        Else
            consultaSQL = "SELECT * FROM colegiados WHERE CColegiado=" & CLng(Me.tcolegiado0.Text)
            Imprimir_CertificadoPersonal(consultaSQL)
        End If
    End Sub
    Private Sub SalirToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles SalirToolStripMenuItem2.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Only works out a code when the official code box is empty and a member type is chosen, so an
    ''' existing code is never overwritten.
    ''' </summary>
    Private Sub cmdAsignarCodigo2_Click(sender As System.Object, e As System.EventArgs) Handles cmdAsignarCodigo2.Click
        If tcolegiado1.Text <> "" Then
            MsgBox("Antes de calcular un nuevo código de colegiado, debe borrar el código asignado actual", MsgBoxStyle.Exclamation)
        Else
            If cboAcreditado.Text <> "" Then
                Me.tcolegiado1.Text = NuevoCodigoColegiado(cboAcreditado.Text)
            Else
                MsgBox("Primero seleccione el tipo de Colegiado.", MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub
#Region "NUEVOCODIGOCOLEGIADO"
    ''' <summary>
    ''' Works out the next official code for a member type using the college's province from
    ''' G_ProvinciaColegio. Most branches only pick a query, and the shared loop below scans it.
    ''' Some provinces get a fixed text instead, and the pre-member default builds a prefixed
    ''' three-digit number. If no branch runs a query and the query fails, the result stays "fallo
    ''' calculo".
    ''' </summary>
    Private Function NuevoCodigoColegiado(TipoColegiado As String) As String
        Dim consultaSQL_Mayor As String = ""
        Dim Encontrado As Boolean = False
        Dim Codigo As String = "fallo calculo"
        Dim Mayor As String
        Dim Menor As String = ""
        Dim maxValor_Numerico As Long = 0
        Dim ValorComoLong As Long
        Dim fila As DataRow
        ' Prefix put before the padded counter in the default pre-member branch.
        Dim tq As String = "Pre"
        Select Case UCase(TipoColegiado)
            Case "ACREDITADO"
                Select Case UCase(G_ProvinciaColegio)
                    Case "BADAJOZ", "ALAVA"
                        ' The upper bounds here and in the branches below are string literals, so
                        ' SQL compares them against the column's text ordering and not by numeric
                        ' size.
                        consultaSQL_Mayor = "SELECT CcolegiadoOficial FROM COLEGIADOS WHERE (acreditado = 'Acreditado') AND CcolegiadoOficial<'8000' "
                        Encontrado = True
                    Case "LEON"
                        consultaSQL_Mayor = "SELECT CcolegiadoOficial FROM COLEGIADOS WHERE (acreditado = 'Acreditado') AND CcolegiadoOficial<'60000' "
                        Encontrado = True
                    Case "CACERES"
                        ' These provinces get a fixed placeholder code and no query. Encontrado
                        ' stays False, so the scan below is skipped.
                        Codigo = "XX0000000"
                    Case "LA RIOJA"
                        ' In this province, accredited codes share one series with residents and
                        ' non-residents.
                        consultaSQL_Mayor = "SELECT CcolegiadoOficial FROM COLEGIADOS WHERE (acreditado = 'Residente' OR acreditado = 'No Residente' OR acreditado = 'Acreditado' ) "
                        Encontrado = True
                    Case "ALBACETE", "GRANADA", "HUESCA", "IBIZA", "TENERIFE"
                        Codigo = "XX0000000" & G_ProvinciaColegio_Prefijo
                    Case Else
                        consultaSQL_Mayor = "SELECT CcolegiadoOficial FROM COLEGIADOS WHERE (acreditado = 'Acreditado') "
                        Encontrado = True
                End Select
            Case "PRECOLEGIADO", "PRE-COLEGIADO" 'nuevo codigo de precolegiado  Se quita pre-
                Select Case UCase(G_ProvinciaColegio)
                    Case "LEON"
                        'descubrir mayor precolegiado
                        consultaSQL_Mayor = "SELECT CcolegiadoOficial FROM COLEGIADOS WHERE (acreditado = '" & Replace(TipoColegiado, "'", "''") & "') AND CcolegiadoOficial<'31000' "
                        ' Starting the maximum at 30000 means the result is at least 30001, even
                        ' when no existing pre-member code is numeric.
                        maxValor_Numerico = 30000
                        Encontrado = True
                    Case Else
                        'Descubrir el mayor.
                        Mayor = LanzarSQL_String("Select MAX(ccolegiadooficial) from colegiados where acreditado='" & Replace(TipoColegiado, "'", "''") & "'", "cn")
                        Dim valorNumero As Long = 0
                        If Mayor <> "NULL" Then
                            ' Takes the last three characters as the counter. Example: a maximum
                            ' ending in "007" gives 7, and 8 is passed to PonerrellenocadIzq with
                            ' width 3 and fill "0" after the "Pre" prefix. CLng throws if those
                            ' characters are not digits.
                            Menor = Mid(Mayor, Len(Mayor) - 2, 3)
                            valorNumero = CLng(Menor)
                        End If
                        Codigo = tq & PonerrellenocadIzq(CStr(valorNumero + 1), 3, "0")
                End Select
            Case "NO RESIDENTE", "RESIDENTE"
                'descubrir mayor AUXILIAR
                Select Case UCase(G_ProvinciaColegio)
                    Case "LEON"
                        consultaSQL_Mayor = "SELECT CcolegiadoOficial FROM COLEGIADOS WHERE (acreditado = 'Residente' OR acreditado = 'No Residente' ) AND CcolegiadoOficial<'3000' "
                        Encontrado = True
                    Case "ALICANTE"
                        consultaSQL_Mayor = "SELECT CcolegiadoOficial FROM COLEGIADOS WHERE (acreditado = 'Residente' OR acreditado = 'No Residente' ) AND CcolegiadoOficial<'6000' "
                        Encontrado = True
                    Case "LA RIOJA"
                        ' Same combined series as the accredited case for this province, so both
                        ' types draw from one sequence.
                        consultaSQL_Mayor = "SELECT CcolegiadoOficial FROM COLEGIADOS WHERE (acreditado = 'Residente' OR acreditado = 'No Residente' OR acreditado = 'Acreditado' ) "
                        Encontrado = True
                    Case Else
                        consultaSQL_Mayor = "SELECT CcolegiadoOficial FROM COLEGIADOS WHERE (acreditado = 'Residente' OR acreditado = 'No Residente' ) "
                        Encontrado = True
                End Select
            Case "SOCIEDAD"
                'descubrir mayor SOCIEDAD
                'todos los que son de la meateria son acreditados por su proviisional de periodo formativo
                Select Case UCase(G_ProvinciaColegio)
                    Case "BADAJOZ"
                        consultaSQL_Mayor = "SELECT CcolegiadoOficial FROM COLEGIADOS WHERE (acreditado = 'Sociedad') AND CcolegiadoOficial<'6000' "
                        Encontrado = True
                    Case "LEON"
                        consultaSQL_Mayor = "SELECT CcolegiadoOficial FROM COLEGIADOS WHERE (acreditado = 'Sociedad') AND CcolegiadoOficial<'71000' "
                        Encontrado = True
                    Case "ALAVA"
                        ' Here the company series counts only records whose situation is Alta,
                        ' with no upper bound.
                        consultaSQL_Mayor = "SELECT CcolegiadoOficial FROM COLEGIADOS WHERE (acreditado = 'Sociedad') AND SITUACION='Alta' "
                        Encontrado = True
                    Case "LA RIOJA"
                        consultaSQL_Mayor = "SELECT CcolegiadoOficial FROM COLEGIADOS WHERE (acreditado = 'Sociedad') AND CcolegiadoOficial<'9900' "
                        Encontrado = True
                    Case Else
                        consultaSQL_Mayor = "SELECT CcolegiadoOficial FROM COLEGIADOS WHERE (acreditado = 'Sociedad') "
                        Encontrado = True
                End Select
            Case Else
                Select Case UCase(G_ProvinciaColegio)
                    Case "LA RIOJA"
                        ' For any other type in this province, the code is taken from the company
                        ' series.
                        consultaSQL_Mayor = "SELECT CcolegiadoOficial FROM COLEGIADOS WHERE (acreditado = 'Sociedad') AND CcolegiadoOficial<'9900' "
                        Encontrado = True
                    Case Else
                        ' Other types use the type text itself as the filter, with quotes doubled.
                        consultaSQL_Mayor = "SELECT CcolegiadoOficial FROM COLEGIADOS WHERE (acreditado = '" & Replace(TipoColegiado, "'", "''") & "') "
                        Encontrado = True
                End Select
        End Select
        If Encontrado = True Then
            Dim cmd As New SqlCommand(consultaSQL_Mayor, cn)
            Dim dt As New DataTable()
            Try
                dt.Load(cmd.ExecuteReader())
                ' Numeric codes raise maxValor_Numerico. Non-numeric codes are kept as the highest
                ' text value in Menor. Example: rows "1203", "1210" and "A5" give
                ' maxValor_Numerico 1210 and Menor "A5", so the result is "1211".
                For Each fila In dt.Rows
                    Mayor = fila.Item(0)
                    If IsNumeric(Mayor) = True Then
                        ValorComoLong = CLng(Mayor)
                        If ValorComoLong > maxValor_Numerico Then
                            maxValor_Numerico = ValorComoLong
                        End If
                    Else
                        ' This compares strings by VB text rules, so "B1" beats "A99".
                        If Mayor > Menor Then
                            Menor = Mayor
                        End If
                    End If
                Next
                'cerrar datatable y SqlCommand
                dt = Nothing
                cmd = Nothing
                ' If no numeric code was found, the user is told to type one in. The highest
                ' non-numeric code is returned so the box shows what was found, which is an empty
                ' string if there were no rows.
                If maxValor_Numerico > 0 Then
                    Codigo = (maxValor_Numerico + 1)
                Else
                    MsgBox("No se puede incrementar el actual valor, el mayor encontrado para esta serie es: " & Menor & " establezca el valor manualmente")
                    Codigo = Menor
                End If
            Catch ex As Exception
                ' On failure the query and message are logged. Codigo keeps its earlier value,
                ' which is "fallo calculo" on these paths.
                AlmacenarERROR("Incidencia-22", consultaSQL_Mayor & " " & ex.Message, "NuevoCodigoColegiado", False)
            End Try
        End If
        Return Codigo
    End Function
#End Region
    ''' <summary>
    ''' Removes the link between the selected grid member and this company. Column 3 is the hidden
    ''' internal member code placed there by MostrarPaneldeSociedad, so the column order of that
    ''' query must not change.
    ''' </summary>
    Private Sub cmdBorrarColegiadoSociedad_Click(sender As System.Object, e As System.EventArgs) Handles cmdBorrarColegiadoSociedad.Click
        If msfcolegiados2.RowCount > 0 Then
            Dim i As Integer = msfcolegiados2.CurrentRow.Index
            ' MsgBox returns 1 for OK, so Cancel leaves the link alone.
            If 1 = MsgBox("Se va a eliminar al colegiado " & Trim(CStr(msfcolegiados2.Item(0, i).Value)) & "-" & Trim(msfcolegiados2.Item(1, i).Value) & " de la sociedad actual", MsgBoxStyle.OkCancel) Then
                ' Any non-negative result refreshes the grid. Only a negative result is reported
                ' as a failure.
                If LanzarSQL("Delete FROM SOCIEDADCOLEGIADOS WHERE CodCOLEGIADO=" & CLng(msfcolegiados2.Item(3, i).Value) & " AND CodSociedad=" & CLng(Me.tcolegiado0.Text), "cn") >= 0 Then
                    MostrarPaneldeSociedad()
                Else
                    MsgBox("Incidencia al borrar colegiado de la sociedad, no se realizó el cambio")
                End If
            End If
        End If
    End Sub
    Public Sub MostrarPanelGridNOTAS()
    End Sub
    ''' <summary>
    ''' Loads the fee entries for this member into gridPREMAAT, newest first. The grid always gets
    ''' headers "Mes" and "Concepto" on whatever the first two columns of the chosen query are. Load
    ''' errors are logged and the grid is left as it was.
    ''' </summary>
    Public Sub MostrarPanelCuotasPREMAAT()
        'SE SACAN EN EL ORDEN DESC
        Dim consultaSql As String
        ' The province is uppercased before the Select Case, so each case label is compared
        ' against uppercase text.
        Dim ProvinciaActual As String = UCase(G_ProvinciaColegio)
        Select Case ProvinciaActual
            Case "alguno lo pide"
                consultaSql = "select  MES,GRUPO, IMPORTE,paclave FROM premaatApuntes WHERE ccolegiado=" & CLng(Me.tcolegiado0.Text) & " ORDER BY mes desc, grupo"
            Case Else
                consultaSql = "select  fECHA_EMISION,REFERENCIA_PREMAAT FROM premaatApuntes WHERE ccolegiado=" & CLng(Me.tcolegiado0.Text) & " ORDER BY fECHA_EMISION desc"
        End Select
        Try
            Dim dt As New DataTable
            Using da As New SqlDataAdapter(consultaSql, cn)
                da.Fill(dt)
            End Using
            Me.gridPREMAAT.DataSource = dt
            Me.gridPREMAAT.RowHeadersWidth = 20
            Me.gridPREMAAT.Columns(0).HeaderText = "Mes"
            Me.gridPREMAAT.Columns(1).HeaderText = "Concepto"
            Me.gridPREMAAT.Columns(0).Width = 80
            Me.gridPREMAAT.Columns(1).Width = 250
            Me.gridPREMAAT.ColumnHeadersDefaultCellStyle.BackColor = Color.LightSteelBlue
        Catch ex As Exception
            AlmacenarERROR("Incidencia-350", ex.Message, "MostrarPanelCuotasPREMAAT", False)
        End Try
    End Sub
    ''' <summary>
    ''' Lists the members linked to this company with their official code, name and share, plus the
    ''' hidden internal code in column 3 that the remove handler reads. If the record has no
    ''' internal code yet, it warns that the record must be saved first, unless importXml is set.
    ''' </summary>
    Private Sub MostrarPaneldeSociedad()
        If tcolegiado0.Text <> "" Then
            ' The join pairs COLEGIADOS.ccolegiado with SOCIEDADCOLEGIADOS.codcolegiado and keeps
            ' only rows whose codsociedad is this record's internal code.
            Dim consultaSql As String = "select  CColegiadooficial,Nombre, participacion , CCOLEGIADO FROM COLEGIADOS, SOCIEDADCOLEGIADOS WHERE ccolegiado=codcolegiado and codsociedad=" & CLng(Me.tcolegiado0.Text)

            Dim dt As New DataTable
            Using da As New SqlDataAdapter(consultaSql, cn)
                da.Fill(dt)
            End Using
            Me.msfcolegiados2.DataSource = dt
            Me.msfcolegiados2.RowHeadersWidth = 20
            Me.msfcolegiados2.Columns(0).HeaderText = "Cod"
            Me.msfcolegiados2.Columns(1).HeaderText = "NOMBRE"
            Me.msfcolegiados2.Columns(2).HeaderText = "%"
            Me.msfcolegiados2.Columns(0).Width = 40
            Me.msfcolegiados2.Columns(1).Width = 200
            Me.msfcolegiados2.Columns(2).Width = 38
            Me.msfcolegiados2.Columns(3).Visible = False
            Me.msfcolegiados2.ColumnHeadersDefaultCellStyle.BackColor = Color.LightSteelBlue
        Else
            If importXml = False Then
                MsgBox("¡Atención! debe guardar primero los datos antes de continuar agregando colegiados a esta sociedad", MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub

    Private Sub CSocio_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CSocio.CheckedChanged
        ' A company record hides the birth date panel, shows the company panel and refreshes its
        ' member list. Unchecking swaps the panels back without clearing the grid.
        If CSocio.Checked = True Then
            Me.PanelFechaNacimiento.Visible = False
            Me.PanelSociedad.Visible = True
            MostrarPaneldeSociedad()
        Else
            Me.PanelFechaNacimiento.Visible = True
            Me.PanelSociedad.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Links a member to this company by official code. The share defaults to 100 unless the share
    ''' box holds a number. This only runs once this record has an internal code and the typed code
    ''' matches an existing member.
    ''' </summary>
    Private Sub cmdAgregarColegiadoaSociedad_Click(sender As System.Object, e As System.EventArgs) Handles cmdAgregarColegiadoaSociedad.Click
        Dim p As Integer = 100
        If Me.txtcodcolegiado.Text <> "" AndAlso tcolegiado0.Text = "" Then
            MsgBox("¡Atención! debe guardar primero los datos antes de continuar agregando colegiados a esta sociedad", MsgBoxStyle.Exclamation)
        ElseIf Me.txtcodcolegiado.Text <> "" Then
            'debemos comprobar que el colegiado que se quiere añadir existe
            Dim numerocol As Long = LanzarSQL_Long("SELECT ccolegiado FROM colegiados WHERE ccolegiadoOficial='" & Replace(Trim(txtcodcolegiado.Text), "'", "''") & "'", "cn")
            If numerocol <> 0 Then
                If IsNumeric(Me.txtparticipacionsociedad.Text) = True Then
                    ' Assigning the numeric text to the Integer rounds any decimal share, because
                    ' of VB's implicit conversion.
                    p = Me.txtparticipacionsociedad.Text
                End If
                ' As in removal, any non-negative result refreshes the list.
                If LanzarSQL("INSERT INTO sociedadcolegiados (CodSociedad,CodColegiado,participacion) VALUES (" & CLng(tcolegiado0.Text) & "," & numerocol & "," & p & ")", "cn") >= 0 Then
                    MostrarPaneldeSociedad()
                Else
                    MsgBox("Incidencia al borrar colegiado de la sociedad, no se realizó el cambio")
                End If
            Else
                MsgBox("¡¡¡Ningún colegiado con ese código!!!", MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the mail form as a child of FORM_PRINCIPAL with the recipient filled from
    ''' tcolegiado12.
    ''' </summary>
    Private Sub AbrirEmail(sender As System.Object, e As System.EventArgs)
        Dim ventanaemail As New email
        ventanaemail.MdiParent = FORM_PRINCIPAL
        ventanaemail.txtPara.Text = Me.tcolegiado12.Text
        ventanaemail.Show()
    End Sub
    Private Sub Abrirtwitter(sender As System.Object, e As System.EventArgs)
        Try
            ' Process.Start passes the text to the shell, which opens a URL in the default
            ' browser. Empty or unusable text throws and is handled below.
            System.Diagnostics.Process.Start(Me.ttwitter.Text)
        Catch ex As Exception
            MsgBox("El formato web debe comenzar por http://twitter.com/" & Chr(13) & Chr(10) & "Modifique el contenido correctamente")
            ' The prefix is only filled into an empty box, so text the user already typed is kept
            ' for correction.
            If Me.ttwitter.Text = "" Then
                Me.ttwitter.Text = "http://twitter.com/"
            End If
        End Try
    End Sub
    Private Sub AbrirLinkedin(sender As System.Object, e As System.EventArgs)
        Try
            ' Same pattern as the other link handlers. The catch explains the expected prefix and
            ' fills it in only when the box is empty.
            System.Diagnostics.Process.Start(Me.tlinkedin.Text)
        Catch ex As Exception
            MsgBox("El formato web debe comenzar por http://es.linkedin.com/in/" & Chr(13) & Chr(10) & "Modifique el contenido correctamente")
            If Me.tlinkedin.Text = "" Then
                Me.tlinkedin.Text = "http://es.linkedin.com/in/"
            End If
        End Try
    End Sub
    Private Sub AbrirFacebook(sender As System.Object, e As System.EventArgs)
        Try
            ' Opens the stored profile address through the shell. If that fails, the user sees the
            ' expected prefix.
            System.Diagnostics.Process.Start(Me.tfacebook.Text)
        Catch ex As Exception
            MsgBox("El formato web debe comenzar por http://facebook.com/" & Chr(13) & Chr(10) & "Modifique el contenido correctamente")
            If Me.tfacebook.Text = "" Then
                Me.tfacebook.Text = "http://facebook.com/"
            End If
        End Try
    End Sub
    Private Sub AbrirWeb(sender As System.Object, e As System.EventArgs)
        Try
            System.Diagnostics.Process.Start(Me.tweb.Text)
        Catch ex As Exception
            MsgBox("El formato web debe comenzar por http://" & Chr(13) & Chr(10) & "Modifique el contenido correctamente")
            If Me.tweb.Text = "" Then
                Me.tweb.Text = "http://"
            End If
        End Try
    End Sub
End Class

' Loads and saves the contract shown on fCONTRATOSInterno, keyed by the form field L_ncontrato.
' CargarGridEstados lists the contract's movements, and CargarDatosEstadistica reads its
' intervention and work types into text boxes and into L_TipoIntervencion and L_TipoOBRA.
' Almacenar copies the form controls into one CONTRATOS row. It inserts a row when L_ncontrato is
' 0 and updates the row otherwise. Its edit validation rejects an empty L_TipoIntervencion, so
' CargarDatosEstadistica must have run first for an existing contract. After a save, L_ncontrato
' holds the stored number, so later loads and movement entries target that row.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html

Partial Public Class fCONTRATOSInterno
    Inherits Form

    ''' <summary>
    ''' Lists the contract's movements newest first. Header texts are set by column index, so they
    ''' depend on the SELECT keeping the order fecha, denominacion, descripcion. On any failure the
    ''' grid keeps its previous data source and the error is logged as Incidencia-103.
    ''' </summary>
    Sub CargarGridEstados()

        Dim Sql = "SELECT [mov_fecha],[mov_denominacion],[mov_descripcion] from CONTRATO_MOVIMIENTOS where mov_nContrato=" & L_ncontrato & " ORDER BY mov_fecha DESC"

        Try
            Dim dt As New DataTable
            ' SqlDataAdapter.Fill opens cnColegio itself if it is closed and closes it again, so
            ' this works whatever the shared connection's state.
            Using da As New SqlClient.SqlDataAdapter(Sql, cnColegio)
                da.Fill(dt)
            End Using


            ' Binding the DataTable creates the grid columns, so the Columns(0..2) calls below
            ' must come after this assignment.
            dtgrid_estados.DataSource = dt
            dtgrid_estados.RowHeadersVisible = False
            dtgrid_estados.Columns(0).HeaderText = "Fecha"
            dtgrid_estados.Columns(1).HeaderText = "Estado"
            dtgrid_estados.Columns(2).HeaderText = "Descripción"

            dtgrid_estados.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            dtgrid_estados.ColumnHeadersDefaultCellStyle.BackColor = Color.LightSteelBlue
        Catch ex As Exception
            AlmacenarERROR("Incidencia-103", "¡¡¡ error al cargar grid estados !!!" & ex.Message, "FContratos", False)
        End Try


    End Sub

    Private Sub dtgrid_estados_AllowUserToResizeRowsChanged(sender As Object, e As EventArgs) Handles dtgrid_estados.AllowUserToResizeRowsChanged


    End Sub

    ''' <summary>
    ''' Runs two separate queries that join estadistica to the type views by contract number. Each
    ''' loop keeps the last row it reads, so if several estadistica rows match, the last one wins.
    ''' Unlike Fill, ExecuteReader needs cnColegio already open; otherwise the catch logs the error
    ''' and the fields stay blank.
    ''' </summary>
    Sub CargarDatosEstadistica()

        Dim cm As New SqlCommand
        Dim dt As New DataTable

        ' These are cleared first so a contract with no statistics row shows blank fields, and
        ' keeps no intervention or work type of an earlier contract for Almacenar to validate.
        txtTI.Text = ""
        txtTO.Text = ""
        lblRef_Catastral.Text = ""
        L_TipoIntervencion = "" : L_TipoOBRA = ""

        Try
            ' Cargar Tipo Intervección
            Dim sql = "Select tipointervencionprofesional,[Descripcion],Ref_Catastral from estadistica,vTiposIntervenciones where idTiposIntervenciones=tipointervencionprofesional AND encontrato=" & L_ncontrato
            cm = New SqlCommand(sql, cnColegio)
            dt.Load(cm.ExecuteReader)
            Dim row As DataRow
            For Each row In dt.Rows
                ' The field keeps only the raw code, while the box shows code and description; for
                ' example, code 5 with description "Reforma" shows "5 - Reforma".
                L_TipoIntervencion = row("tipointervencionprofesional")
                txtTI.Text = row("tipointervencionprofesional") & " - " & row("Descripcion")
                ToolTip1.SetToolTip(txtTI, txtTI.Text)
                ' Ref_Catastral may be null, and in that case the label keeps the blank set before
                ' the Try.
                If IsDBNull(row("Ref_Catastral")) = False Then
                    lblRef_Catastral.Text = row("Ref_Catastral")
                End If
            Next
            dt = Nothing
            cm = Nothing

            ' Cargar Tipo Obra
            cm = New SqlCommand
            dt = New DataTable
            ' The work type is read independently of the intervention type, so either one can be
            ' filled while the other stays blank.
            sql = "Select tipoobra,Descripcion from estadistica,vTiposObras where IdTiposObras=tipoobra AND encontrato=" & L_ncontrato
            cm = New SqlCommand(sql, cnColegio)
            dt.Load(cm.ExecuteReader)
            Dim row2 As DataRow
            For Each row2 In dt.Rows
                L_TipoOBRA = row2("tipoobra")
                txtTO.Text = row2("tipoobra") & " - " & row2("Descripcion")
                ToolTip1.SetToolTip(txtTO, txtTO.Text)
            Next
            dt = Nothing
            cm = Nothing

        Catch ex As Exception
            AlmacenarERROR("Incidencia-103", "¡¡¡ error al cargar estadística !!!" & ex.Message, "FContratos", False)
        End Try

        dt = Nothing
        cm = Nothing

    End Sub

    ''' <summary>
    ''' Returns False when edit validation fails or when an exception occurs inside the Try, and
    ''' True otherwise. Validation runs only for existing contracts; a new contract goes straight to
    ''' the insert. The local Retorno first means "new contract" and only becomes the result near
    ''' the end.
    ''' </summary>
    Function Almacenar() As Boolean
        Dim Retorno = True
        Dim Correcto As Boolean
        Dim Cambios As Boolean
        Dim L_ncontrato_NEW As Long = 0
        Const tabla As String = "CONTRATOS"
        Dim Sql As String
        Dim da As SqlClient.SqlDataAdapter
        Dim ds As DataSet
        Dim Sql2 As String
        Dim dr As DataRow
        Dim ExisteOTRO As Long
        Dim CodNumContrato As Long
        Dim estado2 As String

        ' A non-zero L_ncontrato means editing: Retorno becomes False and the existing number is
        ' reused as the target.
        If L_ncontrato <> 0 Then
            Retorno = False
            L_ncontrato_NEW = L_ncontrato
        End If

        lblmensajes.Text = ""
        lblmensajes.Visible = True

        da = New SqlClient.SqlDataAdapter
        ds = New DataSet
        Correcto = False
        Cambios = False

        ' Each failed check writes its message and jumps to ErrorGrave, skipping the whole Try.
        ' Nothing is written, the wait cursor is never set, and False is returned.
        If Retorno = False Then
            If ClaseTrabajo.Text = "" Then
                lblmensajes.Text = "Obligatorio: 2) Tipo de Intervención Profesional" : Cambios = False : Beep() : GoTo ErrorGrave
            End If

            If CodPos.Text = "" Then
                lblmensajes.Text = "Obligatorio: 3) Código Postal Obligatorio" : Cambios = False : Beep() : GoTo ErrorGrave
            End If

            ' A postal code of "0", even with surrounding spaces, is treated as missing, the same
            ' as an empty box.
            If Trim(CodPos.Text) = "0" Then
                lblmensajes.Text = "Obligatorio: 3) Código Postal Obligatorio" : Cambios = False : Beep() : GoTo ErrorGrave
            End If

            If L_TipoIntervencion = "" Then
                lblmensajes.Text = "Obligatorio: Estadisticas) Tipo de Intervención" : Cambios = False : Beep() : GoTo ErrorGrave
            End If

            ' Only the Badajoz college may save without a street; every other province requires a
            ' non-blank CnewDireccion.
            Select Case UCase(G_ProvinciaColegio)
                Case "BADAJOZ"
                Case Else
                    If Trim(CnewDireccion.Text) = "" Then
                        lblmensajes.Text = "Obligatorio: 3) Emplazamiento" : Cambios = False : Beep() : GoTo ErrorGrave
                    End If
            End Select

        End If

        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            If Retorno = True Then
                ' "where 1=0" returns no rows but still loads the CONTRATOS schema, which the
                ' command builder and the new row both need.
                Sql = "SELECT * FROM " & tabla & " where 1=0"
                ' The new number is the current maximum plus one; for example, a maximum of 1200
                ' gives 1201.
                CodNumContrato = LanzarSQL_Long("Select Max(NCONTRATO) from " & tabla, "cnColegio") + 1
                L_ncontrato_NEW = CodNumContrato
            Else
                Sql = "SELECT * FROM " & tabla & " where NCONTRATO=" & L_ncontrato
            End If
            da = New SqlClient.SqlDataAdapter(Sql, cnColegio)
            da.Fill(ds, "TABLA")
            ' The builder derives INSERT and UPDATE from the SELECT *, so one da.Update call later
            ' handles either case.
            Dim cmdr As New SqlClient.SqlCommandBuilder(da)
            da.InsertCommand = cmdr.GetInsertCommand
            da.UpdateCommand = cmdr.GetUpdateCommand
            If Retorno = True Then
                ' Rows.Add with no values appends a row in Added state whose columns start as null
                ' or as their defaults. That is why the IsDBNull checks below fire for new
                ' contracts.
                dr = ds.Tables("TABLA").Rows.Add 'Nuevo
                dr.Item("NCONTRATO") = L_ncontrato_NEW
                ' Pendiente de VISADO
                dr.Item("VISAR") = False
            Else
                dr = ds.Tables("TABLA").Rows(0) ' Modificar
            End If

            ' The verification code is generated only once; a row that already has one keeps it,
            ' and the value is also pushed to L_ccodigoCEV and its text box.
            If IsDBNull(dr.Item("CCODIGOCSV")) Then
                dr.Item("CCODIGOCSV") = NuevoCodigoVerificacion("C", L_ncontrato_NEW)
                L_ccodigoCEV = dr.Item("CCODIGOCSV")
                ccodigoCSV.Text = L_ccodigoCEV
            End If

            ' Estado Obra Completada
            If IsDBNull(dr.Item("CObraCompletada")) Then
                dr.Item("CObraCompletada") = 0
            End If

            ' Codigo Expediente
            If CodExpediente.Text = "" Then
                ' The contract date is reset to the server date only when a new expediente code is
                ' generated here.
                CodExpediente.Text = CalcularCodigo("EXPEDIENTE")
                FechaContrato.Text = G_FechaServidor_S
            End If

            If CodExpediente.Text <> "" Then
                dr.Item("CodExpediente") = CodExpediente.Text
                ' Ruta Expediente
                L_codExpediente = CodExpediente.Text
            End If

            ' Codigo Obra
            If txtcodObra.Text = "" Then
                txtcodObra.Text = CalcularCodigo("OBRA")
            End If
            If txtcodObra.Text <> "" Then
                dr.Item("cCodigoObra") = txtcodObra.Text
            End If

            ' Codigo Visado
            If CodVisado.Text <> "" Then dr.Item("CodVisado") = CodVisado.Text

            ' Fechas
            If IsDate(FechaContrato.Text) Then dr.Item("FechaContrato") = FechaContrato.Text
            ' IsDate guards each date; blank or unparseable text leaves the column as it was,
            ' which is null on a new row.
            If IsDate(FechaVisado.Text) Then dr.Item("FechaVisado") = FechaVisado.Text
            If txtcodObra.Text <> "" Then dr.Item("ccodigoobra") = txtcodObra.Text
            If IsDate(FechaCertificado.Text) Then dr.Item("FechaCertificado") = FechaCertificado.Text
            If IsDate(FechaFin.Text) Then dr.Item("FechaFin") = FechaFin.Text

            L_RutaExpediente_Desktop_Base = G_PathExpedientesAntiguosWeb
            L_RutaExpediente_Cloud_Base = G_PathCarpetasColegiadoExtranet
            If L_RutaExpediente_Desktop = "" Then
                ' The folder is derived from the expediente code only when no path is known yet.
                ' For "C-2016/00163", Mid(…,3,4) gives "2016" and Mid(…,8,5) gives "00163", so the
                ' path is "2016\C_2016_00163\".
                L_RutaExpediente_Desktop = Mid(L_codExpediente, 3, 4) & "\C_" & Mid(L_codExpediente, 3, 4) & "_" & Mid(L_codExpediente, 8, 5) & "\"
            End If

            ' Digital contracts take the cloud path for both folders when one exists, while paper
            ' contracts copy the desktop path to the cloud path.
            If EsDigital = True Then
                If L_RutaExpediente_Cloud <> "" Then
                    L_RutaExpediente_Desktop = L_RutaExpediente_Cloud
                End If
            Else
                L_RutaExpediente_Cloud = L_RutaExpediente_Desktop
            End If

            ' Añado en el contrato la ruta para la carpeta del Cloud
            If L_RutaExpediente_Cloud <> "" Then
                ' Both folder columns are written only when they are null or empty; a stored path
                ' is never overwritten.
                If IsDBNull(dr.Item("cRutacarpetacloud")) Then
                    dr.Item("cRutacarpetacloud") = L_RutaExpediente_Cloud
                Else
                    If dr.Item("cRutacarpetacloud") = "" Then
                        dr.Item("cRutacarpetacloud") = L_RutaExpediente_Cloud
                    End If
                End If
            End If

            ' Añado en el contrato la ruta para la carpeta
            If L_RutaExpediente_Desktop <> "" Then
                If IsDBNull(dr.Item("cRutacarpeta")) Then
                    dr.Item("cRutacarpeta") = L_RutaExpediente_Desktop
                Else
                    If dr.Item("cRutacarpeta") = "" Then
                        dr.Item("cRutacarpeta") = L_RutaExpediente_Desktop
                    End If
                End If
            End If


            ' Obra Anterior
            Dim ObraAnterior As String = Trim(txtObraAnterior.Text)

            If ObraAnterior <> "" Then
                ' Only a 12-character code in the C-YYYY/NNNNN form is considered, and other
                ' lengths leave AmpliacionObra untouched. The placeholder with the current year
                ' and 00000 clears the link; otherwise the matching contract number is stored when
                ' the lookup returns more than 0.
                If Len(ObraAnterior) = 12 Then
                    ' Cod-Expediente:C-2016/00163
                    If ObraAnterior <> "C-" & Year(G_FechaServidor_S) & "/00000" Then
                        ' Single quotes are doubled so the typed code stays inside the SQL string
                        ' literal.
                        Sql2 = "SELECT ncontrato from contratos where codexpediente='" & Replace(ObraAnterior, "'", "''") & "'"
                        ExisteOTRO = LanzarSQL_Long(Sql2, "cnColegio")
                        If ExisteOTRO > 0 Then
                            dr.Item("AmpliacionObra") = ExisteOTRO
                        End If
                    Else
                        ' Por el momento la obra anterior no existirá
                        dr.Item("AmpliacionObra") = System.DBNull.Value
                    End If

                End If
            End If

            ' Datos del Proyecto
            If ClaseTrabajo.Text <> "" Then dr.Item("ClaseTrabajo") = ClaseTrabajo.Text
            ' Blank Norma and Ayuntamiento clear their columns to null. Blank or non-numeric
            ' values for the other project fields keep whatever the row already held.
            If Norma.Text <> "" Then dr.Item("Norma") = Norma.Text Else dr.Item("Norma") = System.DBNull.Value
            If IsNumeric(SUPERFICIE.Text) Then dr.Item("Superficie") = SUPERFICIE.Text
            If IsNumeric(VOLUMEN.Text) Then dr.Item("Volumen") = VOLUMEN.Text
            If IsNumeric(PRESUPUESTO.Text) Then dr.Item("Presupuesto") = PRESUPUESTO.Text
            If IsNumeric(HonorariosPropiedad.Text) Then dr.Item("HonorariosPropiedad") = HonorariosPropiedad.Text

            ' Gestión de cobros
            dr.Item("C_GestionCobro") = False : If C_GestionCobro.Checked = True Then dr.Item("C_GestionCobro") = True

            ' Urgente
            If cchkUrgente.Checked = True Then dr.Item("cchkUrgente") = 1 Else dr.Item("cchkUrgente") = 0

            ' Emplazamiento
            If Provincia.Text <> "" Then dr.Item("Provincia") = Provincia.Text
            If Municipio.Text <> "" Then dr.Item("Municipio") = Municipio.Text
            If CodPos.Text <> "" Then dr.Item("CodPos") = CodPos.Text
            If cmbAyuntamiento.Text <> "" Then dr.Item("Ayuntamiento") = cmbAyuntamiento.Text Else dr.Item("Ayuntamiento") = System.DBNull.Value

            ' The address columns are reset to "" first, so emptying a box clears its column.
            ' Emplazamiento is assembled from the parts: via "Calle", direccion "Mayor", numero
            ' "3" and piso "2" give "Calle Mayor Nº 3 Piso: 2".
            Dim L_Emplazamiento = ""
            dr.Item("CnewVia") = ""
            dr.Item("CnewDireccion") = ""
            dr.Item("CnewNumero") = ""
            dr.Item("CnewPortal") = ""
            dr.Item("CnewEscalera") = ""
            dr.Item("CnewPiso") = ""
            dr.Item("CnewPuerta") = ""

            ' In a single-line If, both statements after Then are conditional, so the via only
            ' starts the emplazamiento text when it is filled.
            If CnewVia.Text <> "" Then dr.Item("CnewVia") = CnewVia.Text : L_Emplazamiento = CnewVia.Text
            If CnewDireccion.Text <> "" Then
                dr.Item("CnewDireccion") = CnewDireccion.Text
                L_Emplazamiento = L_Emplazamiento & " " & CnewDireccion.Text
            End If
            If CnewNumero.Text <> "" Then
                dr.Item("CnewNumero") = CnewNumero.Text
                L_Emplazamiento = L_Emplazamiento & " Nº " & CnewNumero.Text
            End If
            If CnewPortal.Text <> "" Then
                dr.Item("CnewPortal") = CnewPortal.Text
                L_Emplazamiento = L_Emplazamiento & ", Portal: " & CnewPortal.Text
            End If
            If CnewEscalera.Text <> "" Then
                dr.Item("CnewEscalera") = CnewEscalera.Text
                L_Emplazamiento = L_Emplazamiento & " Escalera: " & CnewEscalera.Text
            End If
            If CnewPiso.Text <> "" Then
                dr.Item("CnewPiso") = CnewPiso.Text
                L_Emplazamiento = L_Emplazamiento & " Piso: " & CnewPiso.Text
            End If
            If CnewPuerta.Text <> "" Then
                dr.Item("CnewPuerta") = CnewPuerta.Text
                L_Emplazamiento = L_Emplazamiento & " Puerta: " & CnewPuerta.Text
            End If
            If L_Emplazamiento <> "" Then
                ' Emplazamiento is written only when some part was filled, so clearing every part
                ' keeps the previously stored text.
                dr.Item("Emplazamiento") = L_Emplazamiento
            End If

            ' Asociados
            dr.Item("RefAutor") = ""
            ' Each associate column is blanked and then set to the trimmed box text, so a cleared
            ' box empties the column.
            If Trim(RefAutor.Text) <> "" Then dr.Item("RefAutor") = Trim(RefAutor.Text)

            dr.Item("AutorArquitecto") = ""
            If Trim(AutorArquitecto.Text) <> "" Then dr.Item("AutorArquitecto") = Trim(AutorArquitecto.Text)

            dr.Item("Representante_CIF") = ""
            If Trim(Representante_CIF.Text) <> "" Then dr.Item("Representante_CIF") = Trim(Representante_CIF.Text)

            dr.Item("Representante") = ""
            If Trim(Representante.Text) <> "" Then dr.Item("Representante") = Trim(Representante.Text)

            ' Estado Digital
            If cmbcEstadoDigital.Text <> "" Then
                ' The stored digital status is the combo text converted by F_EstadoContrato_2; an
                ' empty combo leaves the column unchanged.
                dr.Item("cestadodigital") = F_EstadoContrato_2(cmbcEstadoDigital.Text)
            End If

            If cokdescarga.Checked = True Then dr.Item("cokdescarga") = (True) Else dr.Item("cokdescarga") = (False)

            ' Datos Condiciones
            If Documentacion.Checked = True Then dr.Item("Documentacion") = (True) Else dr.Item("Documentacion") = (False)
            If Intercolegial.Checked = True Then dr.Item("Intercolegial") = True Else dr.Item("Intercolegial") = False
            If CGMUSAAT.Checked = True Then dr.Item("CGMUSAAT") = True Else dr.Item("CGMUSAAT") = False
            If Tipo.Checked = True Then dr.Item("Tipo") = "Oficial" Else dr.Item("Tipo") = "Normal"

            Select Case UCase(G_ProvinciaColegio)
                Case "ALICANTE"
                    ' Alicante stores the direction checkbox as 1/0 in diezsrc, while other
                    ' colleges store "direc" or "nodir" in DirecEjec.
                    If DirecEjec.Checked = True Then dr.Item("diezsrc") = 1 Else dr.Item("diezsrc") = 0
                Case Else

                    If DirecEjec.Checked = True Then ' Direc.Eje. Si
                        dr.Item("DirecEjec") = "direc"
                    Else
                        dr.Item("DirecEjec") = "nodir"
                    End If

            End Select

            If CTE.Checked = True Then dr.Item("CTE") = True Else dr.Item("CTE") = False

            ' Visar only drives the visa button and label here. A new row has Visar False, so the
            ' button is shown.
            If IsDBNull(dr.Item("Visar")) = False Then
                If dr.Item("Visar") Then
                    cmdVisado.Visible = False : lblVisado.Visible = True
                Else
                    cmdVisado.Visible = True : lblVisado.Visible = False
                End If
            End If

            If Cctp.Checked = True Then dr.Item("Cctp") = True Else dr.Item("Cctp") = False
            If cchkRedap.Checked = True Then dr.Item("cchkRedap") = True Else dr.Item("cchkRedap") = False
            If CIT.Checked = True Then dr.Item("CIT") = True Else dr.Item("CIT") = False
            If CVCTP.Checked = True Then dr.Item("CVCTP") = True Else dr.Item("CVCTP") = False
            If cchkvo.Checked = True Then dr.Item("cchkvo") = True Else dr.Item("cchkvo") = False

            ' Observaciones
            dr.Item("Observaciones") = System.DBNull.Value
            If Trim(Observaciones.Text) <> "" Then
                dr.Item("Observaciones") = Trim(Observaciones.Text)
            End If

            Select Case UCase(G_ProvinciaColegio)
                Case "ALICANTE"
                    ' Alicante always records the current user. The other branches set USUARIO
                    ' only when it is null or "Pendiente", keeping the first user who saved.
                    dr.Item("USUARIO") = G_Usuario_Nombre
                    lblUsuario.Text = G_Usuario_Nombre
                Case "TENERIFE"
                    If IsDBNull(dr.Item("USUARIO")) = True Then
                        dr.Item("USUARIO") = G_Usuario_Nombre
                    End If
                    If IsDBNull(dr.Item("USUARIO")) = False Then
                        If dr.Item("USUARIO") = "Pendiente" Then
                            dr.Item("USUARIO") = G_Usuario_Nombre
                        End If
                    End If
                    ' In Tenerife the user label shows the delegation name instead, and DELEGACION
                    ' stores the code followed by that name.
                    If L_Delegacion <> "" And L_Delegacion <> "0" Then
                        lblUsuario.Text = funcionesGenerales.F_delegacion_1(L_Delegacion)
                        dr.Item("DELEGACION") = L_Delegacion & " " & lblUsuario.Text
                    End If
                Case Else
                    ' Usuario Modifica
                    If IsDBNull(dr.Item("USUARIO")) = True Then
                        dr.Item("USUARIO") = G_Usuario_Nombre
                    End If
                    If IsDBNull(dr.Item("USUARIO")) = False Then
                        If dr.Item("USUARIO") = "Pendiente" Then
                            dr.Item("USUARIO") = G_Usuario_Nombre
                        End If
                    End If
                    lblUsuario.Text = dr.Item("USUARIO")
            End Select


            ' Fechas 1 y 2
            If IsDate(txtFecha1.Text) Then
                dr.Item("Fecha1") = txtFecha1.Text
            Else
                dr.Item("Fecha1") = System.DBNull.Value
            End If
            If txtTexto1.Text <> "" Then
                dr.Item("Texto1") = txtTexto1.Text
            Else
                dr.Item("Texto1") = System.DBNull.Value
            End If

            ' Fecha Modificacion
            dr.Item("fecha_ultima_modificacion") = System.DateTime.Now

            ' This single call performs the insert or update. The new number must be stored before
            ' the entry register, movements and statistics below refer to it.
            da.Update(ds, "TABLA")

            If Retorno = True Then
                ' ENTRADA POR OFICINA DE VISADOS - Crea el expediente en REGISTROS DE ENTRADA
                Select Case UCase(G_ProvinciaColegio)
                    ' Only Ciudad Real creates an entry-register record, and only for a new
                    ' contract; its state text depends on EsDigital.
                    Case "CIUDAD REAL"
                        If EsDigital = True Then
                            estado2 = "Expediente Digital"
                        Else
                            estado2 = "Expediente Presencial"
                        End If
                        NuevoRegistroEntrada("Registro_Entradas", "Nuevo Contrato", estado2, "Nuevo Contrato: " & CodExpediente.Text, L_ncontrato_NEW, CodExpediente.Text, 0, "", 0, "Departamento Visados")
                    Case Else
                End Select

            End If

            L_Modificacion = False
            ' From here on L_ncontrato points at the saved row, so the helpers called afterwards
            ' act on it.
            L_ncontrato = L_ncontrato_NEW
            ' A status change is logged as a movement once the row is written, under its number.
            If cmbcEstadoDigital.Text <> L_CambioEstado Then
                Call Agregar_Movimiento_Contrato(cmbcEstadoDigital.Text, False, "Cambio estado")
                L_CambioEstado = cmbcEstadoDigital.Text
            End If
            lblmensajes.Text = "Guardado Correctamente"

            If L_Duplicado <> "" Then
                ' When a duplicate is pending, its movements are logged and the contract reloaded
                ' only if duplication succeeds. Retorno is cleared in every case, so the
                ' statistics row and the ENTRADA PAPEL entry below are skipped.
                If DUPLICAR_ESTADISTICA_CONTRATOSCOLEGIADOS_CONTRATADOPOR() = True Then
                    Call Agregar_Movimiento_Contrato("DUPLICADO", False, L_Duplicado)
                    Call Agregar_Movimiento_Contrato("ENTRADA PAPEL", True, "Cod-Expediente: " & CodExpediente.Text)
                    Call RECARGAR_CONTRATO()
                End If
                ' No se podrá guardar el expediente duplicado.
                Retorno = False
            End If

            If Retorno = True Then
                ' A failed statistics insert only shows a message; the save still counts as
                ' successful.
                If AgregarRegistroen_ESTADISTICAS(L_ncontrato) = False Then
                    lblmensajes.Text = "Se generó un problema al crear estadística" : Beep()
                End If
                ' Entrada Papel
                Agregar_Movimiento_Contrato("ENTRADA PAPEL", True, "Cod-Expediente: " & CodExpediente.Text)
            End If

            Correcto = True

        Catch ex As Exception
            ' An exception raised after da.Update also lands here, so a False result does not by
            ' itself mean the CONTRATOS row was left unwritten.
            lblmensajes.Text = "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!"
            MsgBox("¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!", MsgBoxStyle.Critical)
            Correcto = False
            Call AlmacenarERROR("Incidencia-101", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ex.Message, "FCOLEGIADOS.Almacenar", False)
        End Try

        ' The result is replaced by Correcto, so the cleared duplicate flag does not turn a
        ' completed save into False.
        Retorno = Correcto

        Me.Cursor = System.Windows.Forms.Cursors.Default

' Validation failures jump here with Retorno already False.
ErrorGrave:

        Return Retorno

    End Function


End Class

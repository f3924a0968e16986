' Computes the fee for the contract form from the college's province, and marks the form as
' modified whenever one of many controls changes so that the save button becomes enabled.
' CALCULARTARIFA branches on G_ProvinciaColegio. Some provinces compute an amount and write it to
' Norma. Others set TABLA, and at the end a C_Normas dialog opens, loaded either from SQL text or
' through CargarArbol. The change handlers share L_Modificacion and cmdGuardar, the mouse-down
' handlers fill the town, postcode and address combos from the database only when their cached key
' changed, and the grid loaders bind a query result and then style its columns by name.
Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Visado versus registro is read from Cctp and cchkRedap, which REGISTRADO_VISADO_CheckBox
    ''' keeps mutually exclusive. TABLA stays empty for branches that write Norma directly, and any
    ''' non-empty TABLA opens the dialog after the Select Case.
    ''' </summary>
    Private Sub CALCULARTARIFA()

        ' These start as Nothing. VB string comparison treats Nothing as equal to "", so the later
        ' <> "" tests also catch the case where neither Visado nor Registro is ticked.
        Dim ar As String
        Dim tr As String
        Dim tarifavisado As String
        'variables para el calculo en los colegios del CCPV
        Dim E_error As Boolean = False
        ' Takes the intervention type only when it is numeric; otherwise it stays "", and the La
        ' Rioja and Tenerife guards then refuse to calculate.
        Dim CDTipoBalanceo As String = ""
        Dim TipoGaraje As String = ""
        Dim tRes As Double = 0
        Dim tres2 As Double = 0
        ' Table name passed to the dialog and to the Albacete routine. Once the server year passes
        ' the threshold, the four-digit year is appended, e.g. a year Y gives "Normas" followed by
        ' Y.
        Dim Norma_Base As String = "Normas"

        Dim pem As Double = 0
        Dim AYTO As Double = 0
        If Year(G_FechaServidor_S) > 2015 Then
            Norma_Base = "Normas" & Year(G_FechaServidor_S)
        End If


        Dim TABLA As String = ""
        ' UCase makes the province match case-insensitive, so "alava" and "ALAVA" take the same
        ' branch.
        Select Case UCase(G_ProvinciaColegio)
            Case "ALAVA" '<---- NUEVO
                lblmensajes.Visible = False
                ' Álava needs an intervention type first; without one, only the message label is
                ' shown and Norma is left untouched.
                If L_TipoIntervencion <> "" Then
                    L_Modificacion = True
                    cmdGuardar.Enabled = True
                    If Cctp.Checked = True Then
                        ar = "Visado"
                    Else
                        If cchkRedap.Checked = True Then ar = "Redap"
                    End If
                    If ar <> "" Then
                        pem = 0
                        ' Non-numeric or empty budget text leaves pem at 0, and that 0 is passed
                        ' on to the calculation.
                        If IsNumeric(PRESUPUESTO.Text) Then pem = CDbl(PRESUPUESTO.Text)
                        ' Type "03" takes its base from PEMseguridad instead of PRESUPUESTO, again
                        ' defaulting to 0 when the text is not numeric.
                        If L_TipoIntervencion = "03" Then
                            pem = 0
                            If IsNumeric(PEMseguridad.Text) Then pem = CDbl(PEMseguridad.Text)
                        End If
                        ' The table name is built inline from the server year, so before the
                        ' threshold year it differs from Norma_Base, which is still "Normas" then.
                        tRes = CalcularDIP_ALAVA(L_TipoIntervencion, L_TipoOBRA, pem, ar, "Normas" & Year(G_FechaServidor_S))

                        ' Thousands grouping with two decimals, e.g. 1234.5 is shown as
                        ' "1,234.50", with separators taken from the current culture.
                        Norma.Text = Format(tRes, "##,##0.00")


                    Else

                        lblmensajes.Text = "Debe selecionar Registro o Visado"
                        lblmensajes.Visible = True
                    End If

                Else

                    lblmensajes.Text = "Es necesario el TIPO DE INTERVENCIÓN"
                    lblmensajes.Visible = True
                End If

            Case "ALICANTE"
                L_Modificacion = True
                cmdGuardar.Enabled = True
                If Cctp.Checked = True Then
                    tr = "VISADO"
                Else
                    If cchkRedap.Checked = True Then
                        tr = "REGISTRO"
                    End If
                End If
                If tr <> "" Then
                    ' The result is rounded before the surcharge and again after it, so Norma
                    ' always gets two decimals.
                    tRes = CalcularDIP_Alicante(tr)
                    tRes = Math.Round(tRes, 2)
                    ' The non-digital surcharge is skipped if either flag marks the contract as
                    ' digital. Example: 100 with G_SuplementoNODigital = 0.1 becomes 100 * 0.1 +
                    ' 100 = 110.
                    If Not EsDigital And Not L_ContratoDigitalSica Then
                        '  ENTIENDO QUE LOS CONTRATOS SICA YA TIENEN UN IMPORTE ESPECIFICO
                        tRes = tRes * G_SuplementoNODigital + tRes
                    End If
                    ' The Double is converted implicitly to text, with no thousands separator and
                    ' no trailing zeros, e.g. 110.5 is shown as "110.5".
                    Norma.Text = Math.Round(tRes, 2)
                Else
                    MsgBox("Debe selecionar Registro o Visado", MsgBoxStyle.OkOnly, )
                End If

            Case "ALBACETE"
                '''''''''''''''MODIFICACION 1 ENERO 2017
                Dim fechaParaCambio As Date = CDate("1/1/2017")
                Dim cambioTarifa As Boolean = False
                ' The switch is decided by the visado date when FechaVisado holds a valid date,
                ' and by the server date otherwise. The test is strictly later, so a date equal to
                ' the cutoff keeps the old path.
                If IsDate(FechaVisado.Text) Then
                    Dim fVisado As Date = FechaVisado.Text
                    If fVisado > fechaParaCambio Then
                        cambioTarifa = True
                    End If
                Else
                    'Si es una fecha superior para tarifa en enero no se lo cuenta

                    If G_FechaServidor_S > fechaParaCambio Then
                        cambioTarifa = True
                    End If
                End If
                If cambioTarifa Then

                    ' Formatting to "##0.00" and assigning the string back to a Double rounds tRes
                    ' to two decimals before the surcharge is applied.
                    tRes = Format(CALCULAR_TARIFA_ALBACETE_2017(Me, Norma_Base), "##0.00")

                    ' tres2 stays 0 for digital contracts. Example: 200 with a supplement of 0.05
                    ' gives 200 + 10 = 210.
                    If Not EsDigital Then tres2 = tRes * G_SuplementoNODigital
                    Norma.Text = Format(tRes + tres2, "##,##0.00")

                Else
                    ' Before the cutoff, no amount is computed. The dialog opens instead, as a
                    ' tree built from the fixed earlier table.
                    Norma_Base = "Normas2016"
                    TABLA = "_"
                    E_error = True
                End If




            ' Baleares writes a label instead of an amount. A ticked CIT overrides whichever of
            ' VISADO or REGISTRO was set.
            Case "BALEARES"
                If Cctp.Checked = True Then
                    Norma.Text = "VISADO"
                Else
                    If cchkRedap.Checked = True Then
                        Norma.Text = "REGISTRO"
                    End If

                End If
                If CIT.Checked = True Then
                    Norma.Text = "CONTR PRF"
                End If
            Case "BURGOS"
                ' The Burgos routine receives the form itself, and nothing is written to Norma in
                ' this branch.
                CALCULAR_TARIFA_BURGOS(Me)
            Case "CACERES"
                ' MODIFICADO A PETICION DE MUTUA el 31-01-2018
                Norma.Text = Format(CALCULAR_TARIFA_CACERES(Me), "##0.00")
            Case "CORDOBA"
                pem = 0
                ' Unlike La Rioja and Tenerife, Córdoba calls the calculation even when the type
                ' or tarifavisado is empty or Nothing.
                If IsNumeric(L_TipoIntervencion) Then CDTipoBalanceo = L_TipoIntervencion
                If IsNumeric(L_TipoOBRA) Then TipoGaraje = L_TipoOBRA
                If IsNumeric(PRESUPUESTO.Text) Then pem = CDbl(PRESUPUESTO.Text)
                If Cctp.Checked = True Then
                    tarifavisado = "tarifavisado"
                Else
                    If cchkRedap.Checked = True Then
                        tarifavisado = "tarifaregistro"
                    End If
                End If
                tRes = CalcularTarifa_CORDOBA(CDTipoBalanceo, pem, tarifavisado, "Normas" & Year(G_FechaServidor_S), TipoGaraje)
                Norma.Text = Format(tRes, "##0.00")
            Case "LA RIOJA"
                pem = 0
                If IsNumeric(L_TipoIntervencion) Then CDTipoBalanceo = L_TipoIntervencion
                If IsNumeric(PRESUPUESTO.Text) Then pem = CDbl(PRESUPUESTO.Text)
                If Cctp.Checked = True Then
                    tarifavisado = "tarifavisado"
                Else
                    If cchkRedap.Checked = True Then
                        tarifavisado = "tarifaregistro"
                    End If
                End If
                ' When the guard fails, tRes keeps its initial 0, so Norma is still set, to
                ' "0.00", after the message.
                If CDTipoBalanceo <> "" And tarifavisado <> "" Then
                    tRes = CalcularTarifa_LaRioja(CDTipoBalanceo, pem, tarifavisado, "Normas" & Year(G_FechaServidor_S))
                Else
                    MsgBox("Falta un 'Tipo de Intervención' correcto o marcar Visado/Registro", MsgBoxStyle.OkOnly, )

                End If
                Norma.Text = Format(tRes, "##0.00")

            Case "TENERIFE"
                If IsNumeric(L_TipoIntervencion) Then CDTipoBalanceo = L_TipoIntervencion

                If Cctp.Checked = True Then
                    tarifavisado = "tarifavisado"
                Else
                    If cchkRedap.Checked = True Then
                        tarifavisado = "tarifaregistro"
                    End If
                End If
                ' For these types, a ticked CIT switches the tariff column to "tarifaredoc". This
                ' overrides the visado/registro choice and also satisfies the guard below when
                ' neither box is ticked.
                Select Case CDTipoBalanceo
                    Case "03", "04", "05", "11", "12", "13", "14", "15", "16", "17"
                        If CIT.Checked Then tarifavisado = "tarifaredoc"
                End Select

                If CDTipoBalanceo <> "" And tarifavisado <> "" Then
                    tRes = CalcularTarifa_TENERIFE(CDTipoBalanceo, tarifavisado, "Normas" & Year(G_FechaServidor_S))
                Else
                    MsgBox("Falta un 'Tipo de Intervención' correcto o marcar Visado/Registro", MsgBoxStyle.OkOnly, )

                End If
                Norma.Text = Format(tRes, "##0.00")

            Case "NAVARRA"

                ' Navarra passes SQL text to Mostrar. Newer tables expose separate digital and
                ' paper prices for registro and visado, while the older NORMAS table has a single
                ' price per mode.
                If Year(G_FechaServidor_S) > 2015 Then
                    TABLA = "SELECT NORMA,GRUPO, DESCRIPCION, RedapElectronico AS 'REGISTRO DIGITAL', RedapPapel  AS 'REGISTRO PAPEL', VisadoElectronico  AS 'VISADO DIGITAL', VisadoPapel  AS 'VISADO PAPEL' " & _
                    "FROM " & Norma_Base & " ORDER BY norma"
                Else
                    TABLA = "SELECT NORMA,GRUPO, DESCRIPCION, TARIFAREGISTRO AS 'TARIFA REGISTRO', TARIFAVISADO AS 'TARIFA VISADO' " & _
                "FROM NORMAS ORDER BY norma"
                End If


            ' "_" is only a non-empty marker that makes the dialog open. Because E_error is set,
            ' the dialog is loaded as a tree from Norma_Base.
            Case "CIUDAD REAL", "CUENCA", "GRANADA", "HUESCA", "BADAJOZ", "LEON"
                'si no tiene columnas define un error
                TABLA = "_"
                E_error = True
            Case Else
                'si no tiene columnas define un error
                TABLA = "_"
                E_error = True

                ' Unlisted provinces always read the undated NORMAS table, whatever the server
                ' year.
                Norma_Base = "NORMAS" ' TEMPORAL HASTA SABER LAS NORMAS DE ESTA PROVINCIA

        End Select

        ' Reached for Navarra, for the listed and unlisted provinces, and for Albacete before its
        ' cutoff; every other branch leaves TABLA empty.
        If TABLA <> "" Then

            Try


                Dim FORMUL As New C_Normas
                ' The dialog is handed a reference to this form before it is loaded and shown
                ' modally.
                FORMUL.L_fcontratos = Me
                If E_error = True Then ' RESERVADO OTRO TIPO DE CONSULTA
                    FORMUL.CargarArbol(Norma_Base)
                Else
                    FORMUL.Mostrar(TABLA)
                End If

                FORMUL.ShowDialog()


            Catch ex As Exception
                ' The same incident code goes to the message box and to AlmacenarERROR, so a
                ' reported message can be matched to its stored record.
                MsgBox("Incidencia-118" & vbCrLf & ex.Message, 48, "sub_cmdTarifa ")
                AlmacenarERROR("Incidencia-118", ex.Message, "sub_cmdTarifa ", False)
            End Try

        End If


    End Sub


    ''' <summary>
    ''' Shared change handler. Norma is in the list, so each fee CALCULARTARIFA writes to Norma also
    ''' flags the contract as modified.
    ''' </summary>
    Private Sub AutorArquitecto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutorArquitecto.TextChanged, Representante.TextChanged, Representante_CIF.TextChanged, CnewPuerta.TextChanged, CnewEscalera.TextChanged, CnewPortal.TextChanged, CnewPiso.TextChanged, CnewNumero.TextChanged, HonorariosPropiedad.TextChanged, Norma.TextChanged, ClaseTrabajo.TextChanged, Observaciones.TextChanged, txtObraAnterior.TextChanged, txtTexto1.TextChanged, txtFecha1.TextChanged
        L_Modificacion = True
        cmdGuardar.Enabled = True
    End Sub


    ''' <summary>
    ''' Same modification flag for checkboxes; toggling any of these enables saving.
    ''' </summary>
    Private Sub HuboModificacion_CheckBox(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_GestionCobro.CheckedChanged, CTE.CheckedChanged, Tipo.CheckedChanged, DirecEjec.CheckedChanged, Documentacion.CheckedChanged, cokdescarga.CheckedChanged, Intercolegial.CheckedChanged, CGMUSAAT.CheckedChanged, cchkUrgente.CheckedChanged
        L_Modificacion = True
        cmdGuardar.Enabled = True
    End Sub
    ''' <summary>
    ''' Keeps exactly one of the pair ticked: ticking one clears the other, and clearing one ticks
    ''' the other. The nested CheckedChanged for the other box sets this box to the value it already
    ''' has, which raises no further event, so the chain ends after one echo.
    ''' </summary>
    Private Sub REGISTRADO_VISADO_CheckBox(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cctp.CheckedChanged, cchkRedap.CheckedChanged
        ' Assumes every handled sender is a CheckBox; the Name is then used to tell the two apart.
        Dim chk As CheckBox = sender
        Select Case chk.Name
            Case "cchkRedap"
                If cchkRedap.Checked = True Then
                    Cctp.Checked = False
                End If
                If cchkRedap.Checked = False Then
                    Cctp.Checked = True
                End If
            Case "Cctp"

                If Cctp.Checked = True Then
                    cchkRedap.Checked = False
                End If
                If Cctp.Checked = False Then
                    cchkRedap.Checked = True
                End If
        End Select


        L_Modificacion = True
        cmdGuardar.Enabled = True


    End Sub
    Private Sub Provincia_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Provincia.MouseDown
    End Sub

    Private Sub CnewVia_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CnewVia.MouseDown
    End Sub

    Private Sub RefAutor_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RefAutor.MouseDown
    End Sub

    ''' <summary>
    ''' Every handled control is cast to ComboBox, so only combo boxes may be added to this Handles
    ''' list. All of them flag the form as modified, but only CodPos runs lookups.
    ''' </summary>
    Private Sub HuboModificacion_ComboBox(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Municipio.TextChanged, cmbcEstadoDigital.TextChanged, RefAutor.TextChanged, CnewDireccion.TextChanged, CnewVia.TextChanged, CodPos.TextChanged, Provincia.TextChanged, cmbAyuntamiento.TextChanged

        L_Modificacion = True
        cmdGuardar.Enabled = True
        Dim tAyto As String
        Dim CPaux As String
        Dim combo As ComboBox = sender
        Select Case combo.Name
            Case "CodPos"
                If CodPos.Text <> "" Then
                    ' Quotes are doubled so the text can sit inside the SQL literal. The code
                    ' treats the returned text "NULL" as no matching town and clears the Fomento
                    ' code.
                    CPaux = LanzarSQL_String("Select codigo_municipio from pueblos where cp='" & Replace(CodPos.Text, "'", "''") & "' and poblacion='" & Replace(Municipio.Text, "'", "''") & "'", "cn")
                    If CPaux <> "NULL" Then
                        codigoFomento.Text = CPaux
                    Else
                        codigoFomento.Text = ""
                    End If
                End If
                ' The council is filled only while cmbAyuntamiento is empty, so a value already
                ' chosen is never overwritten by a postcode change.
                If CodPos.Text <> "" And cmbAyuntamiento.Text = "" Then
                    tAyto = LanzarSQL_String("Select ayuntamiento from pueblos where cp='" & Replace(CodPos.Text, "'", "''") & "' and poblacion='" & Replace(Municipio.Text, "'", "''") & "'", "cn")
                    If tAyto <> "NULL" Then
                        cmbAyuntamiento.Text = tAyto
                    Else
                        cmbAyuntamiento.Text = ""
                    End If
                End If


        End Select

    End Sub


    ''' <summary>
    ''' Saving is delegated entirely to Almacenar; this handler only forwards the click.
    ''' </summary>
    Private Sub cmdGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGuardar.Click
        Almacenar()
    End Sub


    ''' <summary>
    ''' The town list depends on the province, so an empty Provincia shows a message instead of
    ''' querying.
    ''' </summary>
    Private Sub CambioMunicipio(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Municipio.MouseDown
        L_Modificacion = True
        cmdGuardar.Enabled = True
        Dim realizado As Boolean = True
        If Provincia.Text <> "" Then
            ' The town list is reloaded only when the province differs, ignoring case, from the
            ' one it was last filled for. The cache is updated only when the fill succeeds.
            If UCase(ProvinciaenCombo) <> UCase(Provincia.Text) Then
                realizado = RellenarCombo("Select Poblacion from PUEBLOS WHERE Provincia='" & Replace(Provincia.Text, "'", "''") & "' group by Poblacion  order by Poblacion", Municipio, "cn")
            End If
            If realizado = True Then ProvinciaenCombo = UCase(Provincia.Text)
        Else
            realizado = False
        End If
        If realizado = False Then
            lblmensajes.Text = "Debe indicar primero una Provincia"
            lblmensajes.Visible = True
        End If
    End Sub


    Private Sub CambioCP(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CodPos.MouseDown

        ' Fills the postcodes for the cached town MunicipioenCombo before the checks below, so the
        ' list is filled on every click even when the town is unchanged.
        RellenarCombo("Select CP from PUEBLOS where Poblacion = '" & Replace(MunicipioenCombo, "'", "''") & "' group by CP order by CP", CodPos, "cn")
        L_Modificacion = True
        cmdGuardar.Enabled = True
        Dim realizado As Boolean = True
        If Municipio.Text <> "" Then
            If UCase(MunicipioenCombo) <> UCase(Municipio.Text) Then
                realizado = RellenarCombo("Select CP from PUEBLOS WHERE poblacion='" & Replace(Municipio.Text, "'", "''") & "' group by cp  order by cp", CodPos, "cn")
            End If
            ' The cache key is stored even when the refill returned False, unlike CambioMunicipio,
            ' which stores it only on success.
            MunicipioenCombo = UCase(Municipio.Text)
        Else
            realizado = False
        End If
        If realizado = False Then
            lblmensajes.Text = "Debe indicar primero un Municipio"
            lblmensajes.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Suggests addresses already used by contracts with the same postcode, and refills only when
    ''' the postcode differs, ignoring case, from the cached CPenCombo.
    ''' </summary>
    Private Sub CnewDireccion_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CnewDireccion.MouseDown
        L_Modificacion = True
        cmdGuardar.Enabled = True
        Dim realizado As Boolean = True
        If CodPos.Text <> "" Then
            If UCase(CPenCombo) <> UCase(CodPos.Text) Then
                realizado = RellenarCombo("Select CnewDireccion from contratos WHERE CodPos='" & Replace(CodPos.Text, "'", "''") & "' group by CnewDireccion  order by CnewDireccion", CnewDireccion, "cn")
            End If
            CPenCombo = UCase(CodPos.Text)
        Else
            realizado = False
        End If
        If realizado = False Then
            lblmensajes.Text = "Debe indicar primero un Código Postal"
            lblmensajes.Visible = True
        End If
    End Sub


    Private Sub CambioDireccion(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ' ESTO NO SE USA PORQUE AHORA EL DOMICILIO ESTA EN CODIGO Y NO EN TEXTO
    End Sub
    ''' <summary>
    ''' Binds the first table of the query result. The query must return ccodpropietario,
    ''' Porcentaje, Cif and Nombre with these names, or the column styling below fails; nothing is
    ''' caught here, so such an error reaches the caller.
    ''' </summary>
    Private Sub cargarGridClientes(ByVal query As String)
        Dim adaptador As New SqlClient.SqlDataAdapter
        Dim s As New DataSet
        adaptador = New SqlClient.SqlDataAdapter(query, cn)
        adaptador.Fill(s)
        gridClientes.DataSource = s.Tables(0)
        gridClientes.Columns("ccodpropietario").Visible = False
        gridClientes.Columns("Porcentaje").HeaderText = "%"
        gridClientes.Columns("Porcentaje").Width = 45
        gridClientes.Columns("Cif").HeaderText = "CIF."
        gridClientes.Columns("Cif").Width = 100
        gridClientes.Columns("Nombre").HeaderText = "NOMBRE"
        gridClientes.Columns("Nombre").Width = 350
    End Sub
    ''' <summary>
    ''' The result replaces the grid's source on each call. The key and percentage columns stay in
    ''' the bound data but are hidden from view.
    ''' </summary>
    Private Sub cargarGridPropietarios(ByVal query As String)
        Dim adaptador As New SqlClient.SqlDataAdapter
        Dim s As New DataSet
        adaptador = New SqlClient.SqlDataAdapter(query, cn)
        adaptador.Fill(s)
        ' Column sizing is set before binding, so the generated columns are sized to their
        ' contents as soon as they are created.
        GridPropietarios.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        GridPropietarios.DataSource = s.Tables(0)
        ' Names as the query spells them: Mono's DataGridView looks columns up case-sensitively.
        GridPropietarios.Columns("CODPROPIETARIO").Visible = False
        GridPropietarios.Columns("cif").HeaderText = "CIF"
        GridPropietarios.Columns("nombre").HeaderText = "NOMBRE"
        GridPropietarios.Columns("municipio").HeaderText = "MUNICIPIO"
        GridPropietarios.Columns("Direccion").HeaderText = "DIRECCIÓN"
        GridPropietarios.Columns("cp").HeaderText = "CP"
        GridPropietarios.Columns("provincia").HeaderText = "PROVINCIA"
        GridPropietarios.Columns("PORCENTAJE").Visible = False
    End Sub
    ''' <summary>
    ''' query is appended right after the FROM list, so the caller supplies the WHERE clause that
    ''' joins the two tables and any ordering.
    ''' </summary>
    Private Sub cargarGridColegiados(ByVal query As String)
        Try

            Dim cadena_Colegiados As String = "SELECT ccolegiado, CColegiadoOficial, Nombre,Porcentage, ccfecharenuncia0 ,conmusat,musaatplus,ctipopoliza,ImporteCobertura, SITUACION, cSITUACION, BonoVisado, cc_clave,Inhab_Activo,Incom_Activo FROM CONTRATOSCOLEGIADOS, COLEGIADOS " & query
            cadena_Colegiados = "SELECT ccolegiado, CColegiadoOficial, Nombre,Porcentage, ccfecharenuncia0 , SITUACION, cSITUACION,Inhab_Activo,Incom_Activo ,conmusat,musaatplus,ctipopoliza,ImporteCobertura,  BonoVisado, cc_clave FROM CONTRATOSCOLEGIADOS, COLEGIADOS " & query
            Dim adaptador As New SqlClient.SqlDataAdapter
            Dim s As New DataSet
            adaptador = New SqlClient.SqlDataAdapter(cadena_Colegiados, cn)
            adaptador.Fill(s)
            GridColegiados.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            GridColegiados.DataSource = s.Tables(0)
            GridColegiados.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter


            ' Hidden columns such as ccolegiado and cc_clave stay in the bound table, so code can
            ' still read them from the rows.
            GridColegiados.Columns("ccolegiado").Visible = False
            GridColegiados.Columns("CColegiadoOficial").HeaderText = "COD."
            GridColegiados.Columns("CColegiadoOficial").Width = 165

            GridColegiados.Columns("Nombre").HeaderText = "NOMBRE"
            GridColegiados.Columns("Nombre").Width = 200
            GridColegiados.Columns("Porcentage").HeaderText = "PART."
            GridColegiados.Columns("Porcentage").Width = 35

            ' Header and width are set even though the column is hidden, so they take effect if it
            ' is made visible later.
            GridColegiados.Columns("ccfecharenuncia0").HeaderText = "F.Renuncia"
            GridColegiados.Columns("ccfecharenuncia0").Visible = False
            GridColegiados.Columns("ccfecharenuncia0").Width = 80


            GridColegiados.Columns("conmusat").HeaderText = "SRC"
            GridColegiados.Columns("conmusat").Width = 30
            ' Names as the query spells them: Mono's DataGridView looks columns up case-sensitively.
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
            ' The bono column is hidden only for these two provinces, after every column has been
            ' styled.
            Select Case UCase(G_ProvinciaColegio)
                Case "CACERES", "TENERIFE"
                    GridColegiados.Columns("BonoVisado").Visible = False


            End Select

        Catch ex As Exception
            'ESTO NO PROCEDE
            AlmacenarERROR("Incidencia-235", ex.Message, "Cargar grid contratos-colegiados ", False)
        End Try

    End Sub

End Class

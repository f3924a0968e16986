' Saves the contract shown on this form to the CONTRATOS table and records what follows from the
' save. Almacenar treats a nonzero L_ncontrato as an update and zero as an insert. It loads either
' that one row or an empty schema through a SqlDataAdapter whose INSERT and UPDATE commands come
' from a SqlCommandBuilder, copies the form controls into the row and writes it back. It then sets
' L_ncontrato to the saved number, because Agregar_Movimiento_Contrato reads that field when it
' logs movements, and for new contracts it adds a default ESTADISTICA row through
' AgregarRegistroen_ESTADISTICAS. All of these use the shared connection cn.
Imports System.Data.SqlClient
Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the Try block runs to its end; a failed check exits early with False,
    ''' a message in lblmensajes and a beep, and any exception is logged and also yields False.
    ''' </summary>
    Public Function Almacenar() As Boolean
        Dim L_NuevoRegistro As Boolean = True
        Dim SQL_1 As String
        Dim ultimo As Long = 0
        ' A nonzero L_ncontrato (for example 57) means an existing contract is being edited, and
        ' ultimo keeps 57 as the number to save; zero leaves ultimo to be computed later as a new
        ' number.
        If L_ncontrato <> 0 Then
            L_NuevoRegistro = False
            ultimo = L_ncontrato
        End If

        ' The label is cleared and shown before validation so that every early exit below can
        ' write its reason into it.
        Me.lblmensajes.Text = ""
        Me.lblmensajes.Visible = True

        Dim ADAPTADOR As New SqlDataAdapter
        Dim DS As New DataSet
        Dim L_resultado As Boolean = False

        Almacenar = False

        ' The required-field checks run only for an existing contract; a new one goes straight to
        ' the save without them.
        If L_NuevoRegistro = False Then

            If ClaseTrabajo.Text = "" Then
                Me.lblmensajes.Text = "Obligatorio: 2) Tipo de Intervención Profesional"
                Almacenar = False
                Beep()
                Exit Function
            End If

            If CodPos.Text = "" Then
                Me.lblmensajes.Text = "Obligatorio: 3) Código Postal Obligatorio"
                Almacenar = False
                Beep()
                Exit Function
            End If

            ' A postal code of "0", ignoring surrounding spaces, is rejected the same way as an
            ' empty one.
            If Trim(CodPos.Text) = "0" Then
                Me.lblmensajes.Text = "Obligatorio: 3) Código Postal Obligatorio"
                Almacenar = False
                Beep()
                Exit Function
            End If

            If L_TipoIntervencion = "" Then
                Me.lblmensajes.Text = "Obligatorio: Estadisticas) Tipo de Intervención"
                Almacenar = False
                Beep()
                Exit Function
            End If

            ' The province is upper-cased so the match ignores case; for BADAJOZ the address is
            ' not required, while every other province needs a non-blank CnewDireccion.
            Dim L_ProvinciaColegio_2 As String = UCase(G_ProvinciaColegio)

            Select Case L_ProvinciaColegio_2
                Case "BADAJOZ"

                Case Else
                    If Trim(CnewDireccion.Text) = "" Then
                        Me.lblmensajes.Text = "Obligatorio: 3) Emplazamiento"
                        Almacenar = False
                        Beep()
                        Exit Function
                    End If
            End Select

        End If
        Try

            ' The wait cursor is set only after validation, so the early exits above never leave
            ' it on; it is reset after the Try block.
            Me.Cursor = Cursors.WaitCursor
            If L_NuevoRegistro = True Then
                ' "where 1=0" returns no rows but still gives the table schema, which the command
                ' builder needs to build the INSERT; the new number is one above what
                ' LanzarSQL_Long returns for the current maximum, so a maximum of 1200 gives 1201.
                SQL_1 = "SELECT * FROM CONTRATOS where 1=0"

                ultimo = LanzarSQL_Long("Select Max(NCONTRATO) from CONTRATOS", "cn") + 1
            Else
                SQL_1 = "SELECT * FROM CONTRATOS where NCONTRATO=" & L_ncontrato
            End If

            ADAPTADOR = New SqlClient.SqlDataAdapter(SQL_1, cn)
            ADAPTADOR.Fill(DS, "TABLA")
            Dim CMD As SqlClient.SqlCommandBuilder
            ' The builder derives the INSERT and UPDATE statements from the SELECT; the adapter
            ' later picks one or the other from each row's state (Added or Modified).
            CMD = New SqlClient.SqlCommandBuilder(ADAPTADOR)
            ADAPTADOR.InsertCommand = CMD.GetInsertCommand()
            ADAPTADOR.UpdateCommand = CMD.GetUpdateCommand()
            Dim dFILA_SALIDA As DataRow
            If L_NuevoRegistro = True Then
                ' Rows.Add() with no values creates an Added row, which Update turns into an
                ' INSERT; NCONTRATO and VISAR are set straight away, so a new contract always
                ' starts unvisaded.
                dFILA_SALIDA = DS.Tables("TABLA").Rows.Add()
                dFILA_SALIDA.Item("NCONTRATO") = ultimo
                dFILA_SALIDA.Item("VISAR") = False

            Else
                ' Rows(0) expects the query to have found the contract; if it found none, the
                ' exception goes to the Catch and nothing is saved.
                dFILA_SALIDA = DS.Tables("TABLA").Rows(0)
            End If

            ' The verification code is generated only while the column is null, so it is fixed at
            ' the first save and then copied to L_ccodigoCEV and the form.
            If IsDBNull(dFILA_SALIDA.Item("CCODIGOCSV")) = True Then
                dFILA_SALIDA.Item("CCODIGOCSV") = NuevoCodigoVerificacion("C", ultimo)

                L_ccodigoCEV = dFILA_SALIDA.Item("CCODIGOCSV")
                ccodigoCSV.Text = L_ccodigoCEV
            End If
            If IsDBNull(dFILA_SALIDA.Item("CObraCompletada")) = True Then dFILA_SALIDA.Item("CObraCompletada") = 0

            ' Only a contract without an expediente code gets a new one, and only then is
            ' FechaContrato set from G_FechaServidor_S; existing codes keep their date.
            If CodExpediente.Text = "" Then
                CodExpediente.Text = CalcularCodigo("EXPEDIENTE")
                FechaContrato.Text = G_FechaServidor_S
            End If

            If CodExpediente.Text <> "" Then
                dFILA_SALIDA.Item("CodExpediente") = CodExpediente.Text
                L_codExpediente = CodExpediente.Text
            End If

            If txtcodObra.Text = "" Then
                txtcodObra.Text = CalcularCodigo("OBRA")
            End If

            If txtcodObra.Text <> "" Then dFILA_SALIDA.Item("cCodigoObra") = txtcodObra.Text

            If CodVisado.Text <> "" Then dFILA_SALIDA.Item("CodVisado") = CodVisado.Text
            ' Dates and numbers are written only when IsDate or IsNumeric accepts the text, so
            ' invalid or cleared text leaves the stored value as it was (null for a new row).
            If IsDate(FechaContrato.Text) = True Then dFILA_SALIDA.Item("FechaContrato") = FechaContrato.Text
            If IsDate(FechaVisado.Text) = True Then dFILA_SALIDA.Item("FechaVisado") = FechaVisado.Text

            If txtcodObra.Text <> "" Then dFILA_SALIDA.Item("ccodigoobra") = txtcodObra.Text

            If IsDate(FechaCertificado.Text) = True Then dFILA_SALIDA.Item("FechaCertificado") = FechaCertificado.Text
            If IsDate(FechaFin.Text) = True Then dFILA_SALIDA.Item("FechaFin") = FechaFin.Text

            L_RutaExpediente_Desktop_Base = G_PathExpedientesAntiguosWeb
            L_RutaExpediente_Cloud_Base = G_PathCarpetasColegiadoExtranet

            ' The default desktop folder is built from characters 3–6 and 8–12 of the expediente
            ' code, so "C-YYYY/00123" gives "YYYY\C_YYYY_00123\".
            If L_RutaExpediente_Desktop = "" Then L_RutaExpediente_Desktop = Mid(L_codExpediente, 3, 4) & "\C_" & Mid(L_codExpediente, 3, 4) & "_" & Mid(L_codExpediente, 8, 5) & "\"

            ' For a digital file a non-empty cloud path replaces the desktop path; otherwise the
            ' cloud path copies the desktop path, so both folder columns end up with the same
            ' value.
            If EsDigital = True Then
                If L_RutaExpediente_Cloud <> "" Then L_RutaExpediente_Desktop = L_RutaExpediente_Cloud
            Else
                L_RutaExpediente_Cloud = L_RutaExpediente_Desktop
            End If

            ' Each folder column is filled only when it is null or empty, so a path already stored
            ' is never overwritten by a later save.
            If L_RutaExpediente_Cloud <> "" Then
                If IsDBNull(dFILA_SALIDA.Item("cRutacarpetacloud")) = True Then
                    dFILA_SALIDA.Item("cRutacarpetacloud") = L_RutaExpediente_Cloud
                Else
                    If dFILA_SALIDA.Item("cRutacarpetacloud") = "" Then
                        dFILA_SALIDA.Item("cRutacarpetacloud") = L_RutaExpediente_Cloud
                    End If

                End If
            End If
            If L_RutaExpediente_Desktop <> "" Then
                If IsDBNull(dFILA_SALIDA.Item("cRutacarpeta")) = True Then
                    dFILA_SALIDA.Item("cRutacarpeta") = L_RutaExpediente_Desktop
                Else
                    If dFILA_SALIDA.Item("cRutacarpeta") = "" Then
                        dFILA_SALIDA.Item("cRutacarpeta") = L_RutaExpediente_Desktop
                    End If
                End If
            End If
            ' Only a 12-character code is looked up. The placeholder "C-" & current year &
            ' "/00000" clears AmpliacionObra, and any other code links the contract whose
            ' codexpediente matches, with quotes doubled for the SQL. If no such contract is
            ' found, or the text is empty or another length, the column is left as it was.
            Dim L_ObraAnterior_VALOR As String = Trim(txtObraAnterior.Text)
            Dim L_ObraAnteriorCodigo As Long

            If L_ObraAnterior_VALOR = "" Then
            Else
                If Len(L_ObraAnterior_VALOR) = 12 Then
                    If L_ObraAnterior_VALOR <> "C-" & Year(G_FechaServidor_S) & "/00000" Then
                        SQL_1 = "SELECT ncontrato from contratos where codexpediente='" & Replace(L_ObraAnterior_VALOR, "'", "''") & "'"
                        L_ObraAnteriorCodigo = funcionesGenerales.LanzarSQL_Long(SQL_1, "cn")

                        If L_ObraAnteriorCodigo > 0 Then
                            dFILA_SALIDA.Item("AmpliacionObra") = L_ObraAnteriorCodigo
                        End If
                    Else
                        dFILA_SALIDA.Item("AmpliacionObra") = System.DBNull.Value
                    End If
                End If

            End If

            If ClaseTrabajo.Text <> "" Then dFILA_SALIDA.Item("ClaseTrabajo") = ClaseTrabajo.Text

            ' A typed Norma wins. A blank one is stored as null, except for the "IB" prefix, where
            ' it is derived from the checkboxes: Cctp gives VISADO, otherwise cchkRedap gives
            ' REGISTRO, and CIT then overrides either with "CONTR PRF". The text box is updated as
            ' well so the form shows the derived value.
            If Norma.Text <> "" Then
                dFILA_SALIDA.Item("Norma") = Norma.Text
            Else
                dFILA_SALIDA.Item("Norma") = System.DBNull.Value

                Dim L_ProvinciaColegioPref As String = G_ProvinciaColegio_Prefijo

                Select Case L_ProvinciaColegioPref
                    Case "IB"
                        If Cctp.Checked = True Then
                            Norma.Text = "VISADO"
                            dFILA_SALIDA.Item("Norma") = "VISADO"
                        ElseIf cchkRedap.Checked = True Then
                            Norma.Text = "REGISTRO"
                            dFILA_SALIDA.Item("Norma") = "REGISTRO"
                        End If

                        If CIT.Checked = True Then
                            Norma.Text = "CONTR PRF"
                            dFILA_SALIDA.Item("Norma") = "CONTR PRF"

                        End If
                End Select

            End If

            If IsNumeric(SUPERFICIE.Text) = True Then dFILA_SALIDA.Item("Superficie") = SUPERFICIE.Text
            If IsNumeric(VOLUMEN.Text) = True Then dFILA_SALIDA.Item("Volumen") = VOLUMEN.Text
            If IsNumeric(PRESUPUESTO.Text) = True Then dFILA_SALIDA.Item("Presupuesto") = PRESUPUESTO.Text
            If IsNumeric(HonorariosPropiedad.Text) = True Then dFILA_SALIDA.Item("HonorariosPropiedad") = HonorariosPropiedad.Text

            ' The flag is reset to False and then set, so unticking the box clears the stored
            ' value instead of leaving it as it was.
            dFILA_SALIDA.Item("C_GestionCobro") = False
            If C_GestionCobro.Checked = True Then
                dFILA_SALIDA.Item("C_GestionCobro") = True
            End If

            If cchkUrgente.Checked = True Then
                dFILA_SALIDA.Item("cchkUrgente") = 1
            Else
                dFILA_SALIDA.Item("cchkUrgente") = 0
            End If

            If Provincia.Text <> "" Then dFILA_SALIDA.Item("Provincia") = Provincia.Text
            If Municipio.Text <> "" Then dFILA_SALIDA.Item("Municipio") = Municipio.Text

            If CodPos.Text <> "" Then dFILA_SALIDA.Item("CodPos") = CodPos.Text

            If cmbAyuntamiento.Text <> "" Then
                dFILA_SALIDA.Item("Ayuntamiento") = cmbAyuntamiento.Text
            Else
                dFILA_SALIDA.Item("Ayuntamiento") = System.DBNull.Value
            End If

            ' The address columns are first reset to empty strings, so a field the user cleared is
            ' stored blank. Each filled part is also added to a one-line summary: Via "Calle",
            ' Direccion "Mayor", Numero "5" and Piso "2" give "Calle Mayor Nº 5 Piso: 2". The
            ' summary is written only when non-empty, so an all-blank address keeps the previous
            ' Emplazamiento.
            Dim Emplazamiento As String = ""

            dFILA_SALIDA.Item("CnewVia") = ""
            dFILA_SALIDA.Item("CnewDireccion") = ""
            dFILA_SALIDA.Item("CnewNumero") = ""
            dFILA_SALIDA.Item("CnewPortal") = ""
            dFILA_SALIDA.Item("CnewEscalera") = ""
            dFILA_SALIDA.Item("CnewPiso") = ""
            dFILA_SALIDA.Item("CnewPuerta") = ""
            If CnewVia.Text <> "" Then
                dFILA_SALIDA.Item("CnewVia") = CnewVia.Text
                Emplazamiento = CnewVia.Text
            End If

            If CnewDireccion.Text <> "" Then
                dFILA_SALIDA.Item("CnewDireccion") = CnewDireccion.Text
                Emplazamiento = Emplazamiento & " " & CnewDireccion.Text
            End If

            If CnewNumero.Text <> "" Then
                dFILA_SALIDA.Item("CnewNumero") = CnewNumero.Text
                Emplazamiento = Emplazamiento & " Nº " & CnewNumero.Text
            End If

            If CnewPortal.Text <> "" Then
                dFILA_SALIDA.Item("CnewPortal") = CnewPortal.Text
                Emplazamiento = Emplazamiento & ", Portal: " & CnewPortal.Text
            End If
            If CnewEscalera.Text <> "" Then
                dFILA_SALIDA.Item("CnewEscalera") = CnewEscalera.Text
                Emplazamiento = Emplazamiento & " Escalera: " & CnewEscalera.Text
            End If

            If CnewPiso.Text <> "" Then
                dFILA_SALIDA.Item("CnewPiso") = CnewPiso.Text
                Emplazamiento = Emplazamiento & " Piso: " & CnewPiso.Text
            End If
            If CnewPuerta.Text <> "" Then
                dFILA_SALIDA.Item("CnewPuerta") = CnewPuerta.Text
                Emplazamiento = Emplazamiento & " Puerta: " & CnewPuerta.Text
            End If

            If Emplazamiento <> "" Then dFILA_SALIDA.Item("Emplazamiento") = Emplazamiento

            ' These text columns get the trimmed text, or an empty string when it is blank, never
            ' null.
            dFILA_SALIDA.Item("RefAutor") = ""
            If Trim(RefAutor.Text) <> "" Then dFILA_SALIDA.Item("RefAutor") = Trim(RefAutor.Text)

            dFILA_SALIDA.Item("AutorArquitecto") = ""
            If Trim(AutorArquitecto.Text) <> "" Then dFILA_SALIDA.Item("AutorArquitecto") = Trim(AutorArquitecto.Text)

            dFILA_SALIDA.Item("Representante_CIF") = ""
            If Trim(Representante_CIF.Text) <> "" Then dFILA_SALIDA.Item("Representante_CIF") = Trim(Representante_CIF.Text)

            dFILA_SALIDA.Item("Representante") = ""
            If Trim(Representante.Text) <> "" Then dFILA_SALIDA.Item("Representante") = Trim(Representante.Text)


            If chkLIE.Checked = True Then
                dFILA_SALIDA.Item("LIE") = True
            Else
                dFILA_SALIDA.Item("LIE") = False
            End If

            If chkLOE.Checked = True Then
                dFILA_SALIDA.Item("LOE") = True
            Else
                dFILA_SALIDA.Item("LOE") = False

            End If


            ' The state shown in the combo is converted by F_EstadoContrato_2 before storage; an
            ' empty combo leaves the stored state untouched.
            If Me.cmbcEstadoDigital.Text <> "" Then dFILA_SALIDA.Item("cestadodigital") = F_EstadoContrato_2(Me.cmbcEstadoDigital.Text)

            If cokdescarga.Checked = True Then
                dFILA_SALIDA.Item("cokdescarga") = True
            Else
                dFILA_SALIDA.Item("cokdescarga") = False
            End If

            If Me.Documentacion.Checked = True Then
                dFILA_SALIDA.Item("Documentacion") = True
            Else
                dFILA_SALIDA.Item("Documentacion") = False
            End If

            If Me.Intercolegial.Checked = True Then
                dFILA_SALIDA.Item("Intercolegial") = True
            Else
                dFILA_SALIDA.Item("Intercolegial") = False
            End If

            If Me.CGMUSAAT.Checked = True Then
                dFILA_SALIDA.Item("CGMUSAAT") = True
            Else
                dFILA_SALIDA.Item("CGMUSAAT") = False
            End If


            If Me.Tipo.Checked = True Then
                dFILA_SALIDA.Item("Tipo") = "Oficial"
            Else
                dFILA_SALIDA.Item("Tipo") = "Normal"
            End If

            ' For ALICANTE the checkbox is stored as 1 or 0 in diezsrc and DirecEjec is left
            ' alone; every other province stores "direc" or "nodir" in DirecEjec.
            Dim L_ProvinciaColegio_1 As String = UCase(G_ProvinciaColegio)

            Select Case L_ProvinciaColegio_1
                Case "ALICANTE"
                    If DirecEjec.Checked = True Then
                        dFILA_SALIDA.Item("diezsrc") = 1
                    Else
                        dFILA_SALIDA.Item("diezsrc") = 0
                    End If
                Case Else
                    If Me.DirecEjec.Checked = True Then
                        dFILA_SALIDA.Item("DirecEjec") = "direc"
                    Else
                        dFILA_SALIDA.Item("DirecEjec") = "nodir"
                    End If
            End Select


            If CTE.Checked = True Then
                dFILA_SALIDA.Item("CTE") = True
            Else
                dFILA_SALIDA.Item("CTE") = False
            End If
            ' The visado button and label are switched from the stored Visar flag: True hides the
            ' button and shows the label, False does the reverse, and a null flag leaves both as
            ' they were.
            If IsDBNull(dFILA_SALIDA.Item("Visar")) = False Then


                If CBool(dFILA_SALIDA.Item("Visar")) = True Then
                    Me.cmdVisado.Visible = False
                    Me.lblVisado.Visible = True
                Else
                    Me.cmdVisado.Visible = True
                    Me.lblVisado.Visible = False
                End If
            End If

            If Cctp.Checked = True Then
                dFILA_SALIDA.Item("Cctp") = True
            Else
                dFILA_SALIDA.Item("Cctp") = False
            End If
            If cchkRedap.Checked = True Then
                dFILA_SALIDA.Item("cchkRedap") = True
            Else
                dFILA_SALIDA.Item("cchkRedap") = False
            End If


            If Me.CIT.Checked = True Then
                dFILA_SALIDA.Item("CIT") = True
            Else
                dFILA_SALIDA.Item("CIT") = False

            End If
            If Me.CVCTP.Checked = True Then
                dFILA_SALIDA.Item("CVCTP") = True
            Else
                dFILA_SALIDA.Item("CVCTP") = False
            End If


            If cchkvo.Checked = True Then
                dFILA_SALIDA.Item("cchkvo") = True

            Else
                dFILA_SALIDA.Item("cchkvo") = False
            End If

            ' Observaciones is set to null first, so a blank text box clears any earlier note.
            dFILA_SALIDA.Item("Observaciones") = System.DBNull.Value

            If Trim(Observaciones.Text) <> "" Then dFILA_SALIDA.Item("Observaciones") = Trim(Observaciones.Text)

            Dim L_ProvinciaColegio As String = UCase(G_ProvinciaColegio)

            ' ALICANTE always stores the current user, so USUARIO records the last editor. The
            ' other provinces set it only when it is null or "Pendiente", so the first user is
            ' kept. TENERIFE also stores the delegation when L_Delegacion is neither empty nor "0"
            ' and shows it in lblUsuario instead of the user.
            Select Case L_ProvinciaColegio
                Case "ALICANTE"
                    dFILA_SALIDA.Item("USUARIO") = G_Usuario_Nombre
                    lblUsuario.Text = G_Usuario_Nombre


                Case "TENERIFE"

                    If IsDBNull(dFILA_SALIDA.Item("USUARIO")) = True Then dFILA_SALIDA.Item("USUARIO") = G_Usuario_Nombre

                    If IsDBNull(dFILA_SALIDA.Item("USUARIO")) = False Then
                        If dFILA_SALIDA.Item("USUARIO") = "Pendiente" Then dFILA_SALIDA.Item("USUARIO") = G_Usuario_Nombre
                    End If
                    If L_Delegacion <> "" And L_Delegacion <> "0" Then
                        lblUsuario.Text = F_delegacion_1(L_Delegacion)
                        dFILA_SALIDA.Item("DELEGACION") = L_Delegacion & " " & lblUsuario.Text


                    End If


                Case Else
                    If IsDBNull(dFILA_SALIDA.Item("USUARIO")) = True Then dFILA_SALIDA.Item("USUARIO") = G_Usuario_Nombre

                    If IsDBNull(dFILA_SALIDA.Item("USUARIO")) = False Then
                        If dFILA_SALIDA.Item("USUARIO") = "Pendiente" Then dFILA_SALIDA.Item("USUARIO") = G_Usuario_Nombre
                    End If

                    lblUsuario.Text = dFILA_SALIDA.Item("USUARIO")
            End Select

            If IsDate(txtFecha1.Text) = True Then
                dFILA_SALIDA.Item("Fecha1") = txtFecha1.Text
            Else
                dFILA_SALIDA.Item("Fecha1") = System.DBNull.Value
            End If

            If txtTexto1.Text <> "" Then
                dFILA_SALIDA.Item("Texto1") = txtTexto1.Text
            Else
                dFILA_SALIDA.Item("Texto1") = System.DBNull.Value
            End If

            ' The modification time comes from the local clock (Date.Now), unlike FechaContrato,
            ' which takes G_FechaServidor_S; Update then sends the single INSERT or UPDATE.
            dFILA_SALIDA.Item("fecha_ultima_modificacion") = Date.Now
            ADAPTADOR.Update(DS, "TABLA")

            ' For CIUDAD REAL only, a new contract also gets an entry in Registro_Entradas,
            ' described as digital or presencial according to EsDigital.
            If L_NuevoRegistro = True Then
                Dim L_ProvinciaColegio_3 As String = UCase(G_ProvinciaColegio)

                Select Case L_ProvinciaColegio_3
                    Case "CIUDAD REAL"
                        Dim Descripcion_1 As String
                        If EsDigital = True Then
                            Descripcion_1 = "Expediente Digital"
                        Else
                            Descripcion_1 = "Expediente Presencial"
                        End If
                        funcionesGenerales.NuevoRegistroEntrada("Registro_Entradas", "Nuevo Contrato", Descripcion_1, "Nuevo Contrato: " & CodExpediente.Text, ultimo, CodExpediente.Text, 0, "", 0, "Departamento Visados")
                End Select

            End If

            ' L_ncontrato must take the saved number before the movement calls below, because
            ' Agregar_Movimiento_Contrato builds its INSERT from that field; for a new contract it
            ' changes here from zero to ultimo.
            L_Modificacion = False
            Me.cmdGuardar.Enabled = False
            L_ncontrato = ultimo

            ' A state-change movement is logged only when the combo differs from the last logged
            ' state, and L_CambioEstado is then updated so the same state is not logged twice.
            If cmbcEstadoDigital.Text <> L_CambioEstado Then
                Agregar_Movimiento_Contrato(cmbcEstadoDigital.Text, False, "Cambio estado")
                L_CambioEstado = cmbcEstadoDigital.Text
            End If

            Me.lblmensajes.Text = "Guardado Correctamente"
            ' For a duplicate, the duplication movements are logged only when
            ' DUPLICAR_ESTADISTICA_CONTRATOSCOLEGIADOS_CONTRATADOPOR succeeds. L_NuevoRegistro is
            ' cleared either way, so the default statistics row and entry movement below are
            ' skipped.
            If L_Duplicado <> "" Then
                If DUPLICAR_ESTADISTICA_CONTRATOSCOLEGIADOS_CONTRATADOPOR() = True Then

                    Agregar_Movimiento_Contrato("DUPLICADO", False, L_Duplicado)
                    Agregar_Movimiento_Contrato("ENTRADA PAPEL", True, "Cod-Expediente: " & CodExpediente.Text)
                    RECARGAR_CONTRATO()
                End If

                L_NuevoRegistro = False
            End If

            ' A failure to create the statistics row only shows a warning and beeps; the contract
            ' is already saved, and Almacenar still returns True.
            If L_NuevoRegistro = True Then
                If AgregarRegistroen_ESTADISTICAS(L_ncontrato) = False Then
                    Me.lblmensajes.Text = "Se generó un problema al crear estadística"
                    Beep()
                End If
                Agregar_Movimiento_Contrato("ENTRADA PAPEL", True, "Cod-Expediente: " & Me.CodExpediente.Text)
            End If

            L_resultado = True

        Catch ex As Exception
            ' Any exception from the load, the build or the Update ends here; the row in DS is
            ' discarded, and the form controls keep what was typed.
            Me.lblmensajes.Text = "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!"
            MsgBox("¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!", vbCritical)
            L_resultado = False
            funcionesGenerales.AlmacenarERROR("Incidencia-101", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ex.Message, "FCOLEGIADOS.Almacenar", False)
        End Try
        Almacenar = L_resultado
        ' The cursor is reset after the Try block, so it returns to normal on success and on
        ' failure.
        Me.Cursor = Cursors.Default

    End Function
    ''' <summary>
    ''' Inserts one ESTADISTICA row for the given contract number, with one building, one floor and
    ''' zero for dwellings and areas. Its parameter hides the form field of the same name, and it
    ''' returns False only when an exception was caught and logged.
    ''' </summary>
    Private Function AgregarRegistroen_ESTADISTICAS(L_ncontrato As Long) As Boolean
        AgregarRegistroen_ESTADISTICAS = True
        ' The empty SELECT gives the adapter the schema it needs to build the INSERT for the
        ' single added row.
        Dim sSQL As String = "Select * from ESTADISTICA where 1=0"
        Dim DS_1 As New DataSet
        Dim ADAPTADOR_1 As SqlDataAdapter

        Try
            ADAPTADOR_1 = New SqlClient.SqlDataAdapter(sSQL, cn)
            ADAPTADOR_1.Fill(DS_1, "NuevoRegistro")

            Dim cb As New SqlClient.SqlCommandBuilder(ADAPTADOR_1)
            ADAPTADOR_1.InsertCommand = cb.GetInsertCommand()

            Dim dFila_NuevoRegistro As DataRow = DS_1.Tables("NuevoRegistro").Rows.Add()

            dFila_NuevoRegistro.Item("ENCONTRATO") = L_ncontrato
            dFila_NuevoRegistro.Item("NEdificios") = 1
            dFila_NuevoRegistro.Item("EdifSobreNPlantas") = 1
            dFila_NuevoRegistro.Item("NViviendas") = 0
            dFila_NuevoRegistro.Item("SuperDestVivienda") = 0
            dFila_NuevoRegistro.Item("SuperDestGaraje") = 0
            dFila_NuevoRegistro.Item("SuperDestOtrosUsos") = 0

            ADAPTADOR_1.Update(DS_1, "NuevoRegistro")
        Catch ex As Exception
            AgregarRegistroen_ESTADISTICAS = False
            funcionesGenerales.AlmacenarERROR("Incidencia-102", ex.Message, "FCONTRATOS - Crear registro estadística", False)
        End Try

    End Function
    ''' <summary>
    ''' Appends one row to Contrato_Movimientos for the current L_ncontrato, with the current user,
    ''' and then reloads the state grid. Errors are logged rather than raised, so callers carry on
    ''' even if the movement was not written.
    ''' </summary>
    Public Sub Agregar_Movimiento_Contrato(ByVal Denominacion As String, Optional ByVal GrabarEstado As Boolean = False, Optional ByVal Descripcion As String = "")
        Dim sql As String = "insert into Contrato_Movimientos (mov_ncontrato,mov_denominacion,mov_descripcion,mov_usuario) VALUES (" & L_ncontrato
        Dim sql_final As String
        Dim sql_denominacion As String

        sql_final = ")"

        sql_denominacion = ",@mov_denominacion"

        Dim sql_descripcion As String = ""
        Dim sql_usuario As String = ",@mov_usuario"
        Dim Estado_3 As String = ""
        Dim cabecera As String
        Dim tipoitntervencion As String = ""

        Try
            Dim CMD As New SqlClient.SqlCommand
            CMD.Connection = cn
            ' With GrabarEstado the description gains a summary of the state: "Cod-Expediente: X"
            ' with state "E", download ticked and Cctp ticked becomes "Cod-Expediente: X - Estado:
            ' E - Apto para descarga: Sí - Exp. VISADO ".
            If GrabarEstado = True Then

                If cokdescarga.Checked = True Then
                    Estado_3 = " - Apto para descarga: Sí"
                Else
                    Estado_3 = " - Apto para descarga: No"
                End If

                If Cctp.Checked = True Then
                    tipoitntervencion = " - Exp. VISADO "
                ElseIf cchkRedap.Checked = True Then
                    tipoitntervencion = " - Exp. REGISTRO "
                End If

                sql_descripcion = " - Estado: " & Me.cmbcEstadoDigital.Text & Estado_3 & tipoitntervencion & sql_descripcion

            End If
            ' The combined description is cut to its first 255 characters before it is bound as a
            ' parameter.
            sql_descripcion = Strings.Left(Descripcion & sql_descripcion, 255)
            ' If() turns a Nothing denomination or user name into an empty string, so the
            ' parameter always carries a value.
            CMD.Parameters.AddWithValue("@mov_denominacion", If(Denominacion, ""))
            CMD.Parameters.AddWithValue("@mov_descripcion", sql_descripcion)
            CMD.Parameters.AddWithValue("@mov_usuario", If(G_Usuario_Nombre, ""))
            ' After its text is bound, sql_descripcion is reused to hold the placeholder name; the
            ' two steps must stay in this order, or the description text would end up in the SQL
            ' instead of the parameter.
            sql_descripcion = ",@mov_descripcion"


            ' Only the contract number is joined into the SQL text; denomination, description and
            ' user go in as parameters.
            CMD.CommandText = sql & sql_denominacion & sql_descripcion & sql_usuario & sql_final
            CMD.ExecuteNonQuery()

            CargarGridEstados()

        Catch ex As Exception
            cabecera = "Incidencia-104"

            ' The logged SQL shows the placeholders rather than the bound values, so the log entry
            ' does not contain the description text.
            funcionesGenerales.AlmacenarERROR(cabecera, ex.Message & " " & sql & sql_denominacion & sql_descripcion & sql_final, "Agregar_Movimiento_Contrato", False)
        End Try

    End Sub
    Private Sub VISAR_CONTRATO(sender As Object, e As EventArgs) Handles cmdVisado.Click
        ' SUB_ComprobarDorteno runs only when FVISAR_CONTRATO returns True.
        If FVISAR_CONTRATO() = True Then
            SUB_ComprobarDorteno()

        End If
    End Sub
End Class

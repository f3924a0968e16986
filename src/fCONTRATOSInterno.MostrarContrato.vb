' Loads one contract into this form and reports whether the form can stay open. It runs the
' caller's SQL text, copies each returned row's columns into text boxes, check boxes and labels,
' and sets form-level fields such as L_ncontrato, L_codExpediente, the digital flags and the
' folder paths. The folder path comes from stored columns, from ASIGNAR_RUTA_CARPETAS for digital
' contracts, or from fixed positions in the file code. After the row loop it fills the owner,
' architect and state grids and the statistics using the last row's contract number, and sets the
' window title. Last, COMPROBAR_CONTRATO_BLOQUEADO decides whether the result stays as it is or
' becomes False and the form closes.
Partial Public Class fCONTRATOSInterno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' vsqlcontrato is run as the full query text, so it must select every column read below. A
    ''' missing column throws, and the Catch turns that into a False result.
    ''' </summary>
    Public Function MostrarContrato(vsqlcontrato) As Boolean
        ' Stays True unless no row is found, loading fails or the lock check fails.
        MostrarContrato = True
        Dim vexpediente As String = ""
        ' Only these fields are blanked before loading. Other text boxes such as ClaseTrabajo,
        ' Provincia, Municipio, CodPos and the address fields are filled only when their column is
        ' not null, so otherwise they keep whatever text they already had.
        txtcodObra.Text = ""
        CodVisado.Text = ""
        FechaVisado.Text = ""
        FechaCertificado.Text = ""
        FechaFin.Text = ""
        CodExpediente.Text = ""
        L_codExpediente = ""
        FechaContrato.Text = ""
        cncontratoexportacion.Text = ""
        Dim lCNContrato As Long
        Dim tbporciento As Double = 0

        Try
            Dim TableLectura As New DataTable
            Dim cTEJ As New SqlClient.SqlCommand
            Dim tbProgramacion As New DataTable
            TableLectura.TableName = "tablalectura"
            ' The command uses cnColegio as it stands, so that connection must already be open
            ' when this method is called.
            Dim cListado As New SqlClient.SqlCommand(vsqlcontrato, cnColegio)
            TableLectura.Load(cListado.ExecuteReader)
            ' With no rows, the grids, statistics and title are skipped. The lock check at the end
            ' still runs, with L_codExpediente blank.
            If TableLectura.Rows.Count = 0 Then
                MsgBox("El número de contrato introducido no existe")
                MostrarContrato = False

            Else

                ' Every returned row overwrites the same controls and fields, so if the query
                ' returns several rows the last one wins. L_ncontrato, which the grid queries use
                ' after the loop, also ends up as the last row's value.
                For Each FilaContratos As DataRow In TableLectura.Rows
                    lCNContrato = FilaContratos.Item("NContrato")
                    L_ncontrato = FilaContratos.Item("NContrato")
                    ' l_ContratoAnteriorPrograma is set only when ContratoOrigen has a value and
                    ' is never cleared here, so a null keeps the value from an earlier load.
                    If Not IsDBNull(FilaContratos.Item("ContratoOrigen")) Then l_ContratoAnteriorPrograma = FilaContratos.Item("ContratoOrigen")

                    FechaAnulado.Text = ""
                    lblexistenINCIDENCIAS.Visible = False
                    ' IsDate is False for DBNull and for text that is not a date, so either case
                    ' leaves the cancellation label hidden and FechaAnulado blank.
                    If IsDate(FilaContratos.Item("FechaAnulado")) Then
                        lblexistenINCIDENCIAS.Visible = True
                        lblexistenINCIDENCIAS.Text = "CONTRATO ANULADO CON FECHA: " & FilaContratos.Item("FechaAnulado")
                        FechaAnulado.Text = FilaContratos.Item("FechaAnulado")
                    End If

                    If Not IsDBNull(FilaContratos.Item("CodExpediente")) Then
                        CodExpediente.Text = FilaContratos.Item("CodExpediente")
                        ToolTip1.SetToolTip(CodExpediente, L_ncontrato)
                        ' L_codExpediente is cleared at the start and set only here, and the path
                        ' fallback and lock check below depend on it.
                        L_codExpediente = FilaContratos.Item("CodExpediente")
                        vexpediente = FilaContratos.Item("CodExpediente")
                    End If
                    If Not IsDBNull(FilaContratos.Item("CodVisado")) Then CodVisado.Text = FilaContratos.Item("CodVisado")
                    If Not IsDBNull(FilaContratos.Item("FechaContrato")) Then FechaContrato.Text = FilaContratos.Item("FechaContrato")
                    If Not IsDBNull(FilaContratos.Item("FechaVisado")) Then FechaVisado.Text = FilaContratos.Item("FechaVisado")
                    If Not IsDBNull(FilaContratos.Item("ccodigoobra")) Then txtcodObra.Text = FilaContratos.Item("ccodigoobra")
                    If Not IsDBNull(FilaContratos.Item("FechaCertificado")) Then FechaCertificado.Text = FilaContratos.Item("FechaCertificado")
                    If Not IsDBNull(FilaContratos.Item("FechaFin")) Then FechaFin.Text = FilaContratos.Item("FechaFin")
                    ' When ccodigoCSV is null, neither the label nor L_ccodigoCEV is changed, so
                    ' both keep their earlier values.
                    If Not IsDBNull(FilaContratos.Item("ccodigoCSV")) Then
                        ccodigoCSV.Text = "CSV: " & FilaContratos.Item("ccodigoCSV")
                        L_ccodigoCEV = FilaContratos.Item("ccodigoCSV")
                    End If
                    ToolTip1.SetToolTip(ccodigoCSV, "Código de Verificación de Documentos Electrónicos" & vbCrLf & "Un solo click para pegar en el Portapapeles")
                    ' Both are reset for each row, so a contract counts as digital only if its own
                    ' cncontratoexportacion is greater than zero. Zero, a negative value or null
                    ' leaves it non-digital.
                    EsDigital = False
                    lblImportacion.Visible = False
                    If Not IsDBNull(FilaContratos.Item("cncontratoexportacion")) Then
                        ' EsDigital is cleared above for every row and set to True only here.
                        If FilaContratos.Item("cncontratoexportacion") > 0 Then
                            EsDigital = True
                            If Not IsDBNull(FilaContratos.Item("cncontratoexportacion2")) Then
                                ' A stored cncontratoexportacion2 text takes priority over the
                                ' code built by ConvertirCodigo.
                                cncontratoexportacion.Text = FilaContratos.Item("cncontratoexportacion2")
                            Else
                                ' Year() reads FechaContrato.Text, so this must stay after
                                ' FechaContrato is filled. If that column was null the text is ""
                                ' and the code is left blank.
                                If IsDate(FechaContrato.Text) Then cncontratoexportacion.Text = ConvertirCodigo("DIGITAL", FilaContratos.Item("cncontratoexportacion"), Year(FechaContrato.Text))
                            End If
                            L_cncontratoexportacion = FilaContratos.Item("cncontratoexportacion")
                        End If
                    End If

                    'buscamos la Ruta del expediente segun sea automatico, importacion digital o normal
                    L_RutaExpediente_Desktop_Base = G_PathExpedientesAntiguosWeb
                    ' The base paths are copied from the globals for each row. The cloud path is
                    ' cleared so the branch below always sets it fresh.
                    L_RutaExpediente_Cloud_Base = G_PathCarpetasColegiadoExtranet
                    L_RutaExpediente_Cloud = ""

                    If EsDigital Then
                        'si es un contrato digital nos metemos por el directorio de expedientes en cloud
                        lblImportacion.Visible = True
                        ' The inner check runs only after the null test because comparing DBNull
                        ' with "" would throw. A null or empty column both lead to the generated
                        ' path below.
                        If Not IsDBNull(FilaContratos.Item("cRutacarpetacloud")) Then
                            If FilaContratos.Item("cRutacarpetacloud") <> "" Then
                                L_RutaExpediente_Cloud = FilaContratos.Item("cRutacarpetacloud")
                            End If
                        End If
                        If L_RutaExpediente_Cloud = "" Then 'si no hay ruta, le montamos una automatica
                            L_RutaExpediente_Cloud = ASIGNAR_RUTA_CARPETAS(FilaContratos.Item("cncontratoexportacion"))
                        End If
                        ' For digital contracts the desktop and cloud paths end up as the same
                        ' string.
                        L_RutaExpediente_Desktop = L_RutaExpediente_Cloud 'en los digitales la ruta cloud lo mismo que la desktop
                    Else
                        'si es un contrato normal nos movemos por nuestro directorio
                        If Not IsDBNull(FilaContratos.Item("cRutacarpeta")) AndAlso FilaContratos.Item("cRutacarpeta") <> "" Then

                            If FilaContratos.Item("cRutacarpeta") <> "" Then
                                L_RutaExpediente_Desktop = FilaContratos.Item("cRutacarpeta")
                            End If

                        Else

                            ' Builds a folder path from fixed positions of L_codExpediente:
                            ' characters 3 to 6 and 8 to 12. For example, "C-2019/00123" becomes
                            ' "2019\C_2019_00123". This branch runs when cRutacarpeta is null
                            ' or empty.
                            L_RutaExpediente_Desktop = Mid(L_codExpediente, 3, 4) & "\C_" & Mid(L_codExpediente, 3, 4) & "_" & Mid(L_codExpediente, 8, 5)
                        End If
                        ' Normal contracts also end with the same string in both paths, here taken
                        ' from the desktop side.
                        L_RutaExpediente_Cloud = L_RutaExpediente_Desktop

                    End If


                    ' L_ContratoDigitalSica is only ever set to True in this method. A contract
                    ' without this entry text does not set it back to False.
                    If Not IsDBNull(FilaContratos.Item("cregistroentrada")) Then
                        If FilaContratos.Item("cregistroentrada") = "CONTRATO DIGITAL" Then
                            lblImportacion.Visible = True
                            L_ContratoDigitalSica = True
                        End If
                    End If


                    'cargamos el objetoanterior
                    txtObraAnterior.Text = "C-" & Year(G_FechaServidor_S) & "/00000"
                    ' ampliacionobra holds the number of the contract this one extends. Only a
                    ' positive number leads to a lookup of that contract's file code.
                    If IsNumeric(FilaContratos.Item("ampliacionobra")) Then
                        If FilaContratos.Item("ampliacionobra") > 0 Then
                            Dim vobraanterior As String = "SELECT codexpediente from contratos where ncontrato=" & FilaContratos.Item("ampliacionobra")
                            Dim obraanterior As String = LanzarSQL_String(vobraanterior, "cnColegio")
                            ' Only a result exactly 12 characters long is shown, matching a code
                            ' like "C-2019/00123". Otherwise the text keeps the placeholder from
                            ' the line above, and the panel's visibility is left unchanged.
                            If Len(obraanterior) = 12 Then
                                PanelObraAnterior.Visible = True
                                txtObraAnterior.Text = obraanterior
                            End If
                        End If

                    End If


                    If Not IsDBNull(FilaContratos.Item("ClaseTrabajo")) Then
                        ClaseTrabajo.Text = FilaContratos.Item("ClaseTrabajo")
                        vexpediente = vexpediente & " - " & FilaContratos.Item("ClaseTrabajo")
                    End If
                    If Not IsDBNull(FilaContratos.Item("Superficie")) Then
                        ' "##,##0.00" gives group separators and two decimals in the current
                        ' culture. For example, 1234.5 becomes "1,234.50" with a dot decimal
                        ' separator, or "1.234,50" in a Spanish culture. A null writes the plain
                        ' text "0", not "0.00".
                        SUPERFICIE.Text = Format(FilaContratos.Item("Superficie"), "##,##0.00")
                    Else
                        SUPERFICIE.Text = 0
                    End If
                    If Not IsDBNull(FilaContratos.Item("Volumen")) Then
                        VOLUMEN.Text = Format(FilaContratos.Item("Volumen"), "##,##0.00")
                    Else
                        VOLUMEN.Text = 0
                    End If
                    If Not IsDBNull(FilaContratos.Item("Presupuesto")) Then
                        PRESUPUESTO.Text = Format(FilaContratos.Item("Presupuesto"), "##,##0.00")
                    Else
                        PRESUPUESTO.Text = 0
                    End If
                    If Not IsDBNull(FilaContratos.Item("PEMseguridad")) Then
                        PEMseguridad.Text = Format(FilaContratos.Item("PEMseguridad"), "##,##0.00")
                    Else
                        PEMseguridad.Text = 0
                    End If
                    If Not IsDBNull(FilaContratos.Item("HonorariosPropiedad")) Then
                        ' Fees use "##0.00", with no group separator, so 1234.5 becomes "1234.50".
                        HonorariosPropiedad.Text = Format(FilaContratos.Item("HonorariosPropiedad"), "##0.00")
                    Else
                        HonorariosPropiedad.Text = 0
                    End If
                    'tiene gestion de cobro
                    C_GestionCobro.Checked = False
                    If Not IsDBNull(FilaContratos.Item("C_GestionCobro")) Then
                        If FilaContratos.Item("C_GestionCobro") = True Then
                            C_GestionCobro.Checked = True

                        End If
                    End If
                    cchkUrgente.Checked = False
                    If Not IsDBNull(FilaContratos.Item("cchkUrgente")) Then
                        If FilaContratos.Item("cchkUrgente") = True Then
                            cchkUrgente.Checked = True
                        End If
                    End If

                    If Not IsDBNull(FilaContratos.Item("Provincia")) Then
                        Provincia.Text = FilaContratos.Item("Provincia")
                    End If

                    If Not IsDBNull(FilaContratos.Item("Municipio")) Then
                        Municipio.Text = FilaContratos.Item("Municipio")
                        ' MunicipioenCombo keeps the loaded municipality name, set only when the
                        ' column is not null.
                        MunicipioenCombo = Municipio.Text
                    End If

                    If Not IsDBNull(FilaContratos.Item("CodPos")) Then
                        CodPos.Text = FilaContratos.Item("CodPos")
                    End If


                    If Not IsDBNull(FilaContratos.Item("Ayuntamiento")) Then
                        cmbAyuntamiento.Text = FilaContratos.Item("Ayuntamiento")
                    End If

                    'buscamos codigo de ayuntamiento
                    Dim codigoaytowebs As String
                    ' The lookup reads CodPos and Municipio from the form after the steps above,
                    ' so when those columns are null it uses the text left from before. Single
                    ' quotes are doubled so a name containing an apostrophe stays inside the SQL
                    ' literal.
                    codigoaytowebs = LanzarSQL_String("Select codigo_municipio from pueblos where cp='" & Replace(CodPos.Text, "'", "''") & "' and poblacion='" & Replace(Municipio.Text, "'", "''") & "'", "cnColegio")
                    ' The literal text "NULL" from LanzarSQL_String is treated as no match and
                    ' blanks the code.
                    If codigoaytowebs <> "NULL" Then
                        codigoFomento.Text = codigoaytowebs
                    Else
                        codigoFomento.Text = ""
                    End If

                    If Not IsDBNull(FilaContratos.Item("CnewVia")) Then
                        CnewVia.Text = FilaContratos.Item("CnewVia")
                    End If
                    If Not IsDBNull(FilaContratos.Item("CnewDireccion")) Then
                        CnewDireccion.Text = FilaContratos.Item("CnewDireccion")
                    End If

                    If Not IsDBNull(FilaContratos.Item("CnewNumero")) Then
                        CnewNumero.Text = FilaContratos.Item("CnewNumero")
                    End If

                    If Not IsDBNull(FilaContratos.Item("CnewPortal")) Then
                        CnewPortal.Text = FilaContratos.Item("CnewPortal")
                    End If

                    If Not IsDBNull(FilaContratos.Item("CnewEscalera")) Then
                        CnewEscalera.Text = FilaContratos.Item("CnewEscalera")
                    End If

                    If Not IsDBNull(FilaContratos.Item("CnewPiso")) Then
                        CnewPiso.Text = FilaContratos.Item("CnewPiso")
                    End If

                    If Not IsDBNull(FilaContratos.Item("CnewPuerta")) Then
                        CnewPuerta.Text = FilaContratos.Item("CnewPuerta")
                    End If


                    If Not IsDBNull(FilaContratos.Item("Representante_CIF")) Then
                        Representante_CIF.Text = FilaContratos.Item("Representante_CIF")
                    End If
                    If Not IsDBNull(FilaContratos.Item("Representante")) Then
                        Representante.Text = FilaContratos.Item("Representante")
                    End If
                    If Not IsDBNull(FilaContratos.Item("cestadodigital")) Then
                        cmbcEstadoDigital.Text = F_EstadoContrato_1(FilaContratos.Item("cestadodigital"))
                    End If
                    ' L_CambioEstado keeps the state text as it was right after loading.
                    L_CambioEstado = cmbcEstadoDigital.Text

                    cokdescarga.Checked = False
                    If Not IsDBNull(FilaContratos.Item("cokdescarga")) Then
                        If FilaContratos.Item("cokdescarga") Then
                            cokdescarga.Checked = True
                        End If
                    End If

                    Documentacion.Checked = False
                    If Not IsDBNull(FilaContratos.Item("Documentacion")) Then
                        If FilaContratos.Item("Documentacion") Then
                            Documentacion.Checked = True
                        End If
                    End If
                    CGMUSAAT.Checked = False
                    If Not IsDBNull(FilaContratos.Item("CGMUSAAT")) Then
                        If FilaContratos.Item("CGMUSAAT") Then
                            CGMUSAAT.Checked = True
                        End If
                    End If

                    Intercolegial.Checked = False
                    If Not IsDBNull(FilaContratos.Item("Intercolegial")) Then
                        If FilaContratos.Item("Intercolegial") Then
                            Intercolegial.Checked = True
                        End If
                    End If
                    Tipo.Checked = False
                    If Not IsDBNull(FilaContratos.Item("Tipo")) Then
                        ' Only the exact text "Oficial" ticks this box. Any other value or null
                        ' leaves it unchecked.
                        If FilaContratos.Item("Tipo") = "Oficial" Then
                            Tipo.Checked = True
                        End If
                    End If

                    CTE.Checked = False
                    If Not IsDBNull(FilaContratos.Item("CTE")) Then
                        If FilaContratos.Item("CTE") Then
                            CTE.Checked = True
                        End If
                    End If
                    DirecEjec.Checked = False
                    ' UCase makes the province match case-insensitive. For Alicante the box
                    ' follows the boolean column diezsrc. For any other province it is ticked only
                    ' when DirecEjec is exactly "direc".
                    Select Case UCase(G_ProvinciaColegio)
                        Case "ALICANTE"
                            If Not IsDBNull(FilaContratos.Item("diezsrc")) Then
                                If FilaContratos.Item("diezsrc") Then
                                    DirecEjec.Checked = True

                                End If
                            End If
                        Case Else
                            If Not IsDBNull(FilaContratos.Item("DirecEjec")) Then
                                If FilaContratos.Item("DirecEjec") = "direc" Then
                                    DirecEjec.Checked = True
                                End If
                            End If
                    End Select


                    L_ContratoVisado = False
                    ' When Visar is null, L_ContratoVisado stays False but the visa button and
                    ' label keep their current visibility.
                    If Not IsDBNull(FilaContratos.Item("Visar")) Then
                        If FilaContratos.Item("Visar") Then
                            L_ContratoVisado = True
                            cmdVisado.Visible = False
                            lblVisado.Visible = True
                        Else
                            cmdVisado.Visible = True
                            lblVisado.Visible = False
                        End If
                    End If
                    Cctp.Checked = False
                    If Not IsDBNull(FilaContratos.Item("Cctp")) Then
                        If FilaContratos.Item("Cctp") Then
                            Cctp.Checked = True
                        End If
                    End If
                    cchkRedap.Checked = False
                    If Not IsDBNull(FilaContratos.Item("cchkRedap")) Then
                        If FilaContratos.Item("cchkRedap") Then
                            cchkRedap.Checked = True
                        End If
                    End If

                    CIT.Checked = False
                    If Not IsDBNull(FilaContratos.Item("cit")) Then
                        If FilaContratos.Item("cit") Then
                            CIT.Checked = True
                        End If
                    End If


                    CVCTP.Checked = False
                    If Not IsDBNull(FilaContratos.Item("CVCTP")) Then
                        If FilaContratos.Item("CVCTP") Then
                            CVCTP.Checked = True
                        End If
                    End If

                    cchkvo.Checked = False
                    If Not IsDBNull(FilaContratos.Item("cchkvo")) Then
                        If FilaContratos.Item("cchkvo") Then
                            cchkvo.Checked = True
                        End If
                    End If

                    Norma.Text = ""
                    If Not IsDBNull(FilaContratos.Item("Norma")) Then
                        Norma.Text = FilaContratos.Item("Norma")
                        ' Escribir_Definicion_Tarifa is called only when Norma has a value. A null
                        ' leaves Norma blank and makes no call.
                        Escribir_Definicion_Tarifa(Norma.Text)
                    End If

                    If Not IsDBNull(FilaContratos.Item("RefAutor")) Then
                        RefAutor.Text = FilaContratos.Item("RefAutor")
                    End If

                    If Not IsDBNull(FilaContratos.Item("AutorArquitecto")) Then
                        AutorArquitecto.Text = FilaContratos.Item("AutorArquitecto")
                    End If

                    If Not IsDBNull(FilaContratos.Item("Observaciones")) Then
                        Observaciones.Text = FilaContratos.Item("Observaciones")
                    End If

                    Select Case UCase(G_ProvinciaColegio)
                        Case "TENERIFE"
                            If Not IsDBNull(FilaContratos.Item("DELEGACION")) Then
                                ' The first two characters of DELEGACION go to F_delegacion_1,
                                ' whose result is shown in lblUsuario. L_Delegacion is then
                                ' overwritten with the raw two-character code, so the label and
                                ' the field end up holding different values.
                                L_Delegacion = F_delegacion_1(Mid(FilaContratos.Item("DELEGACION"), 1, 2))
                                lblUsuario.Text = L_Delegacion
                                L_Delegacion = Mid(FilaContratos.Item("DELEGACION"), 1, 2)
                            End If
                        Case Else
                            If Not IsDBNull(FilaContratos.Item("USUARIO")) Then lblUsuario.Text = FilaContratos.Item("USUARIO")
                    End Select

                    txtFecha1.Text = ""
                    txtTexto1.Text = ""
                    ' Both fields are cleared first. IsDate guards Fecha1 against null and
                    ' non-date text, and Texto1 is copied only when not null.
                    If IsDate(FilaContratos.Item("Fecha1")) Then txtFecha1.Text = FilaContratos.Item("Fecha1")
                    If Not IsDBNull(FilaContratos.Item("Texto1")) Then txtTexto1.Text = FilaContratos.Item("Texto1")

                Next

                ' These loads run once, after the loop, using L_ncontrato from the last row. They
                ' are skipped entirely when no row was found or an exception was thrown earlier.
                cargarGridPropietarios("SELECT CODPROPIETARIO,cif, nombre, municipio,Direccion,cp,provincia,PORCENTAJE from PROPIETARIOS,CONTRATADOPOR WHERE codpropietario=cporpropietario AND cporcontrato=" & L_ncontrato)
                cargarGridColegiados(" WHERE CCOLEGIADO=CCCOLEGIADO AND CNContrato=" & L_ncontrato)
                CargarGridEstados()
                CargarDatosEstadistica()
                ' The title becomes the file code plus " - " and the work class, for example
                ' "C-2019/00123 - " followed by the ClaseTrabajo text. With a null code it is
                ' blank or starts with " - ".
                Me.Text = vexpediente
            End If
        Catch ex As Exception
            ' The error is shown and the return value becomes False. Execution continues to the
            ' lock check.
            MessageBox.Show("no funciona: " & ex.Message)
            MostrarContrato = False
        End Try

        ' L_Modificacion is cleared on every path, including after a failed load, so the form
        ' starts as unmodified.
        L_Modificacion = False
        ' This check always runs, even after no row or an exception, using whatever
        ' L_codExpediente holds (blank if not loaded). A True result exits with MostrarContrato
        ' unchanged, which may already be False. A False result makes it False and closes the
        ' form.
        If COMPROBAR_CONTRATO_BLOQUEADO(L_codExpediente) Then
            Exit Function
        Else
            MostrarContrato = False
            Me.Close()
            Exit Function
        End If

    End Function

End Class

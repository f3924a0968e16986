' Loads one contract into this form: it runs a supplied query, copies each returned row's fields
' into the controls and the form-level L_ variables, and works out the contract's desktop and
' cloud folder paths. It then fills the owners, collegiates, states and statistics grids from the
' loaded contract number and resets the unsaved-change state. Finally it checks whether the
' contract may be opened, closing the form if not, and, outside the "AL" prefix, searches for
' similar contracts. The method returns False when no row matches or the lock check fails, and
' True otherwise, including after a caught exception.
Partial Public Class fCONTRATOS
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' vsqlcontrato is untyped and is executed as given on the shared connection cn, so it must
   ''' already be a complete SELECT that returns every column read below; a missing column raises
   ''' inside the Try and stops filling at that point.
   ''' </summary>
   Public Function MostrarContrato(ByVal vsqlcontrato) As Boolean
       Dim vcodexpediente As String = ""
       ' Starts optimistic; only the empty-result branch and the lock check below change the
       ' result to False.
       MostrarContrato = True
       vcodexpediente = ""
       ' Clears the fields that are not always overwritten, so values from a previously shown
       ' contract do not remain when the new row holds nulls there.
       txtcodObra.Text = ""
       CodVisado.Text = ""
       FechaVisado.Text = ""
       FechaCertificado.Text = ""
       FechaFin.Text = ""
       CodExpediente.Text = ""
       FechaContrato.Text = ""
       cncontratoexportacion.Text = ""
       Dim numerocontrato As Long
       Dim NEstado As Double = 0
       Try

           Dim TLECTURA As New DataTable
           Dim comando As SqlClient.SqlCommand
           Dim tCodigoBarras As New DataTable
           Dim cm As New SqlClient.SqlCommand
           TLECTURA.TableName = "tablalectura"
           comando = New SqlClient.SqlCommand(vsqlcontrato, cn)
           ' ExecuteReader needs cn to be open already; the reader is consumed by Load.
           TLECTURA.Load(comando.ExecuteReader)
           If TLECTURA.Rows.Count = 0 Then
               MsgBox("El número de contrato introducido no existe")
               MostrarContrato = False
           Else
               ' If the query returns several rows, each one overwrites the same controls and
               ' variables, so the last row decides what is shown and which L_ncontrato the grids
               ' use.
               For Each row As DataRow In TLECTURA.Rows
                   ' Checkpoint labels PC-1-1 to PC-1-5 are recorded in order as the method
                   ' progresses; PC-1-1 is recorded once per row.
                   AlmacenarPuntoControl("PC-1-1", "MostrarContrato ")
                   numerocontrato = row("NContrato")
                   L_ncontrato = row("NContrato")
                   If Not IsDBNull(row("ContratoOrigen")) Then
                       l_ContratoAnteriorPrograma = row("ContratoOrigen")
                   End If
                   FechaAnulado.Text = ""
                   ' IsDate also returns False for DBNull, so a null cancellation date leaves the
                   ' field blank.
                   If IsDate(row("FechaAnulado")) Then
                       lblexistenINCIDENCIAS.Visible = True
                       lblexistenINCIDENCIAS.Text = "CONTRATO RENUNCIADO CON FECHA: " & row("FechaAnulado")
                       FechaAnulado.Text = row("FechaAnulado")
                   End If
                   If Not IsDBNull(row("CodExpediente")) Then
                       CodExpediente.Text = row("CodExpediente")
                       ToolTip1.SetToolTip(CodExpediente, L_ncontrato)

                       L_codExpediente = row("CodExpediente")
                       vcodexpediente = row("CodExpediente")

                   End If
                   If Not IsDBNull(row("CodVisado")) Then CodVisado.Text = row("CodVisado")
                   If Not IsDBNull(row("FechaContrato")) Then FechaContrato.Text = row("FechaContrato")
                   If Not IsDBNull(row("FechaVisado")) Then FechaVisado.Text = row("FechaVisado")
                   If Not IsDBNull(row("ccodigoobra")) Then txtcodObra.Text = row("ccodigoobra")
                   If Not IsDBNull(row("FechaCertificado")) Then FechaCertificado.Text = row("FechaCertificado")
                   If Not IsDBNull(row("FechaFin")) Then FechaFin.Text = row("FechaFin")
                   If Not IsDBNull(row("ccodigoCSV")) Then
                       ccodigoCSV.Text = "CSV: " & row("ccodigoCSV")
                       L_ccodigoCEV = row("ccodigoCSV")
                   End If
                   ToolTip1.SetToolTip(ccodigoCSV, "Código de Verificación de Documentos Electrónicos" & vbCrLf & "Un solo click para pegar en el Portapapeles")
                   ' For prefix "AS" the stored export code is shown even for non-digital
                   ' contracts; the digital check below may then overwrite it.
                   Select Case G_ProvinciaColegio_Prefijo
                       Case "AS"
                           If Not IsDBNull(row("cncontratoexportacion2")) Then
                               cncontratoexportacion.Text = row("cncontratoexportacion2")
                           End If
                   End Select
                   If Not IsDBNull(row("cncontratoexportacion")) Then
                       ' Any export number above zero marks the contract as digital. This method
                       ' only ever sets EsDigital to True and never clears it, so the folder
                       ' branch below follows whatever value EsDigital already held when this
                       ' number is null or zero.
                       If row("cncontratoexportacion") > 0 Then
                           EsDigital = True
                           If Not IsDBNull(row("cncontratoexportacion2")) Then
                               cncontratoexportacion.Text = row("cncontratoexportacion2")
                           Else
                               ' Runs only for digital contracts with no stored code. It needs
                               ' the year of the contract date shown above. If FechaContrato was
                               ' null, that text is empty and the code is left blank.
                               If IsDate(FechaContrato.Text) Then
                                   cncontratoexportacion.Text = ConvertirCodigo("DIGITAL", row("cncontratoexportacion"), Year(CDate(FechaContrato.Text)))
                               End If
                           End If
                           L_cncontratoexportacion = row("cncontratoexportacion")
                       End If
                   End If

                   ' Both base paths come from globals and are set on every row; only the
                   ' per-contract part differs between digital and non-digital contracts.
                   L_RutaExpediente_Desktop_Base = G_PathExpedientesAntiguosWeb
                   L_RutaExpediente_Cloud_Base = G_PathCarpetasColegiadoExtranet
                   L_RutaExpediente_Cloud = ""
                   If EsDigital Then
                       cmdExportar.Enabled = True
                       cmdExportar.ForeColor = Color.White
                       lblImportacion.Visible = True

                       ' For digital contracts a stored non-empty cloud folder wins; otherwise the
                       ' folder is derived from the export number, and the desktop path is then
                       ' made the same as the cloud path.
                       If Not IsDBNull(row("cRutacarpetacloud")) Then
                           If row("cRutacarpetacloud") <> "" Then
                               L_RutaExpediente_Cloud = row("cRutacarpetacloud")
                           End If
                       End If
                       If L_RutaExpediente_Cloud = "" Then
                           L_RutaExpediente_Cloud = ASIGNAR_RUTA_CARPETAS(row("cncontratoexportacion"))
                       End If

                       L_RutaExpediente_Desktop = L_RutaExpediente_Cloud
                   Else
                       cmdExportar.Enabled = False
                       cmdExportar.ForeColor = Color.White
                       cmdExportar.BackColor = Color.Gray
                       ' A non-null but empty cRutacarpeta changes nothing, so
                       ' L_RutaExpediente_Desktop keeps whatever value it already held.
                       If Not IsDBNull(row("cRutacarpeta")) Then
                           If row("cRutacarpeta") <> "" Then
                               L_RutaExpediente_Desktop = row("cRutacarpeta")
                           End If
                       Else
                           ' Builds the path from the file code. For a 12-character code such as
                           ' "C-2020/00123", Mid(3,4) gives "2020" and Mid(8,5) gives "00123",
                           ' giving "2020\C_2020_00123".
                           L_RutaExpediente_Desktop = Mid(L_codExpediente, 3, 4) & "\C_" & Mid(L_codExpediente, 3, 4) & "_" & Mid(L_codExpediente, 8, 5)
                       End If
                       L_RutaExpediente_Cloud = L_RutaExpediente_Desktop
                   End If

                   If Not IsDBNull(row("cregistroentrada")) Then
                       If row("cregistroentrada") = "CONTRATO DIGITAL" Then
                           lblImportacion.Visible = True
                           L_ContratoDigitalSica = True
                       End If
                   End If
                   ' RECUPERAR LA OBRA ANTERIOR
                   txtObraAnterior.Text = "C-" & Year(G_FechaServidor_S) & "/00000"

                   ' IsNumeric is False for DBNull, so a null extension reference skips the lookup
                   ' and the placeholder built above stays.
                   If IsNumeric(row("ampliacionobra")) Then
                       If row("ampliacionobra") > 0 Then
                           Dim vsql, vregistro As String
                           vsql = "SELECT codexpediente from contratos where ncontrato=" & row("ampliacionobra")
                           vregistro = LanzarSQL_String(vsql, "cn")
                           ' Only a 12-character result, the same length as the "C-yyyy/00000"
                           ' placeholder, is accepted. Anything else keeps the placeholder, and
                           ' the panel's visibility is left unchanged.
                           If Len(vregistro) = 12 Then
                               PanelObraAnterior.Visible = True
                               btnObraAnteriorver.Visible = False
                               txtObraAnterior.Text = vregistro
                           End If
                       End If
                   End If

                   If Not IsDBNull(row("ClaseTrabajo")) Then
                       ClaseTrabajo.Text = row("ClaseTrabajo")
                       ' Extends the local code that becomes the window caption at the end of the
                       ' method, e.g. "C-2020/00123 - " followed by the work class.
                       vcodexpediente = vcodexpediente & " - " & row("ClaseTrabajo")
                   End If
                   If Not IsDBNull(row("Superficie")) Then
                       ' With current-culture separators, 1234.5 is shown as "1,234.50". A null
                       ' value is shown as the bare text "0", without decimals.
                       SUPERFICIE.Text = Format(row("Superficie"), "##,##0.00")
                   Else
                       SUPERFICIE.Text = 0
                   End If
                   If Not IsDBNull(row("Volumen")) Then
                       VOLUMEN.Text = Format(row("Volumen"), "##,##0.00")
                   Else
                       VOLUMEN.Text = 0
                   End If
                   If Not IsDBNull(row("Presupuesto")) Then
                       PRESUPUESTO.Text = Format(row("Presupuesto"), "##,##0.00")
                   Else
                       PRESUPUESTO.Text = 0
                   End If
                   If Not IsDBNull(row("PEMseguridad")) Then
                       PEMseguridad.Text = Format(row("PEMseguridad"), "##,##0.00")
                   Else
                       PEMseguridad.Text = 0
                   End If
                   If Not IsDBNull(row("HonorariosPropiedad")) Then
                       HonorariosPropiedad.Text = Format(row("HonorariosPropiedad"), "##0.00")
                   Else
                       HonorariosPropiedad.Text = 0
                   End If
                   C_GestionCobro.Checked = False
                   If Not IsDBNull(row("C_GestionCobro")) Then
                       If row("C_GestionCobro") = True Then C_GestionCobro.Checked = True
                   End If

                   cchkUrgente.Checked = False
                   If Not IsDBNull(row("cchkUrgente")) Then
                       If row("cchkUrgente") = True Then cchkUrgente.Checked = True
                   End If

                   If Not IsDBNull(row("Provincia")) Then Provincia.Text = row("Provincia")
                   If Not IsDBNull(row("Municipio")) Then
                       Municipio.Text = row("Municipio")
                       MunicipioenCombo = Municipio.Text
                   End If
                   If Not IsDBNull(row("CodPos")) Then CodPos.Text = row("CodPos")
                   If Not IsDBNull(row("Ayuntamiento")) Then cmbAyuntamiento.Text = row("Ayuntamiento")

                   Dim vcodigo As String
                   ' DIRECCION DE LA OBRA
                   vcodigo = LanzarSQL_String("Select codigo_municipio from pueblos where cp='" & Replace(CodPos.Text, "'", "''") & "' and poblacion='" & Replace(Municipio.Text, "'", "''") & "'", "cn")
                   ' The lookup result is compared with the text "NULL", which this code treats as
                   ' no matching town.
                   If vcodigo <> "NULL" Then
                       codigoFomento.Text = vcodigo
                   Else
                       codigoFomento.Text = ""
                   End If

                   If Not IsDBNull(row("CnewVia")) Then CnewVia.Text = row("CnewVia")
                   If Not IsDBNull(row("CnewDireccion")) Then CnewDireccion.Text = row("CnewDireccion")
                   If Not IsDBNull(row("CnewNumero")) Then CnewNumero.Text = row("CnewNumero")
                   If Not IsDBNull(row("CnewPortal")) Then CnewPortal.Text = row("CnewPortal")
                   If Not IsDBNull(row("CnewEscalera")) Then CnewEscalera.Text = row("CnewEscalera")
                   If Not IsDBNull(row("CnewPiso")) Then CnewPiso.Text = row("CnewPiso")
                   If Not IsDBNull(row("CnewPuerta")) Then CnewPuerta.Text = row("CnewPuerta")

                   If Not IsDBNull(row("Representante_CIF")) Then Representante_CIF.Text = row("Representante_CIF")
                   If Not IsDBNull(row("Representante")) Then Representante.Text = row("Representante")
                   If Not IsDBNull(row("LIE")) Then chkLIE.Checked = row("LIE")
                   If Not IsDBNull(row("LOE")) Then chkLOE.Checked = row("LOE")
                   ' L_CambioEstado keeps the state text as loaded, so it holds the previous
                   ' contract's text when cestadodigital is null.
                   If Not IsDBNull(row("cestadodigital")) Then cmbcEstadoDigital.Text = F_EstadoContrato_1(row("cestadodigital"))
                   L_CambioEstado = cmbcEstadoDigital.Text

                   cokdescarga.Checked = False
                   If Not IsDBNull(row("cokdescarga")) Then
                       If row("cokdescarga") Then cokdescarga.Checked = True
                   End If

                   Documentacion.Checked = False
                   If Not IsDBNull(row("Documentacion")) Then
                       If row("Documentacion") Then Documentacion.Checked = True
                   End If
                   CGMUSAAT.Checked = False
                   If Not IsDBNull(row("CGMUSAAT")) Then
                       If row("CGMUSAAT") Then CGMUSAAT.Checked = True
                   End If
                   Intercolegial.Checked = False
                   If Not IsDBNull(row("Intercolegial")) Then
                       If row("Intercolegial") Then Intercolegial.Checked = True
                   End If
                   Tipo.Checked = False
                   If Not IsDBNull(row("Tipo")) Then
                       If row("Tipo") = "Oficial" Then Tipo.Checked = True
                   End If
                   CTE.Checked = False : If Not IsDBNull(row("CTE")) Then If row("CTE") Then CTE.Checked = True
                   DirecEjec.Checked = False
                   ' The DirecEjec box reads a different column depending on the province: a
                   ' boolean diezsrc for Alicante, or the text "direc" in DirecEjec for all other
                   ' provinces.
                   Select Case UCase(G_ProvinciaColegio)
                       Case "ALICANTE"
                           If Not IsDBNull(row("diezsrc")) Then If row("diezsrc") Then DirecEjec.Checked = True
                       Case Else
                           If Not IsDBNull(row("DirecEjec")) Then If row("DirecEjec") = "direc" Then DirecEjec.Checked = True
                   End Select
                   L_ContratoVisado = False
                   ' When Visar is null, L_ContratoVisado is False but cmdVisado and lblVisado
                   ' keep their current visibility.
                   If Not IsDBNull(row("Visar")) Then
                       If row("Visar") Then
                           L_ContratoVisado = True
                           cmdVisado.Visible = False
                           lblVisado.Visible = True
                       Else
                           cmdVisado.Visible = True
                           lblVisado.Visible = False
                       End If
                   End If
                   Cctp.Checked = False
                   If Not IsDBNull(row("Cctp")) Then
                       If row("Cctp") Then Cctp.Checked = True
                   End If
                   cchkRedap.Checked = False : If Not IsDBNull(row("cchkRedap")) Then If row("cchkRedap") Then cchkRedap.Checked = True


                   CIT.Checked = False
                   If Not IsDBNull(row("cit")) Then
                       If row("cit") Then CIT.Checked = True
                   End If
                   CVCTP.Checked = False
                   If Not IsDBNull(row("CVCTP")) Then
                       If row("CVCTP") Then CVCTP.Checked = True
                   End If
                   cchkvo.Checked = False
                   If Not IsDBNull(row("cchkvo")) Then
                       If row("cchkvo") Then cchkvo.Checked = True
                   End If

                   Norma.Text = ""
                   If Not IsDBNull(row("Norma")) Then
                       Norma.Text = row("Norma")
                       ' The tariff description is refreshed only when a standard is present; with
                       ' a null Norma the box is cleared but no description is written.
                       Escribir_Definicion_Tarifa(Norma.Text)
                   End If
                   If Not IsDBNull(row("RefAutor")) Then RefAutor.Text = row("RefAutor")

                   If Not IsDBNull(row("AutorArquitecto")) Then AutorArquitecto.Text = row("AutorArquitecto")

                   If Not IsDBNull(row("Observaciones")) Then Observaciones.Text = row("Observaciones")

                   Select Case UCase(G_ProvinciaColegio)
                       Case "TENERIFE"
                           If Not IsDBNull(row("DELEGACION")) Then
                               ' L_Delegacion first holds the looked-up name for the label, then
                               ' is replaced by the two-character delegation code, which is what
                               ' remains afterwards.
                               L_Delegacion = F_delegacion_1(Mid(row("DELEGACION"), 1, 2))
                               lblUsuario.Text = L_Delegacion
                               L_Delegacion = Mid(row("DELEGACION"), 1, 2)
                           End If

                       Case Else
                           If Not IsDBNull(row("USUARIO")) Then lblUsuario.Text = row("USUARIO")
                   End Select
                   txtFecha1.Text = ""
                   txtTexto1.Text = ""
                   ' IsDate guards against both null and non-date values in Fecha1.
                   If IsDate(row("Fecha1")) Then txtFecha1.Text = row("Fecha1")
                   If Not IsDBNull(row("Texto1")) Then txtTexto1.Text = row("Texto1")
               Next

               ' The grids are loaded once after the loop, keyed by the last row's contract
               ' number.
               cargarGridPropietarios("SELECT CODPROPIETARIO,cif, nombre, municipio,Direccion,cp,provincia,PORCENTAJE from PROPIETARIOS,CONTRATADOPOR WHERE codpropietario=cporpropietario AND cporcontrato=" & L_ncontrato)

               cargarGridColegiados(" WHERE CCOLEGIADO=CCCOLEGIADO AND CNContrato=" & L_ncontrato)


               CargarGridEstados()
               CargarDatosEstadistica()

               ' Sets the window caption to the file code, plus the work class when present; it
               ' stays empty if CodExpediente was null.
               Text = vcodexpediente

               AlmacenarPuntoControl("PC-1-2", "MostrarContrato " & L_codExpediente)


           End If

       Catch ex As Exception
           ' Errors are only shown. Execution continues below, and the result stays True unless it
           ' was already set to False.
           MessageBox.Show("no funciona: " & ex.Message)
       End Try
       ' Runs after all controls are filled, even after an error, so the form always starts
       ' unmodified with Save disabled.
       L_Modificacion = False
       cmdGuardar.Enabled = False
       AlmacenarPuntoControl("PC-1-3", "MostrarContrato " & L_codExpediente)
       ' Uses L_codExpediente, which keeps its previous value if this contract had no file code. A
       ' False result returns False and closes the form.
       If COMPROBAR_CONTRATO_BLOQUEADO(L_codExpediente) Then
       Else
           MostrarContrato = False
           Me.Close()
       End If
       AlmacenarPuntoControl("PC-1-4", "MostrarContrato " & L_codExpediente)
       ' The "AL" prefix skips the similarity search. These last steps still run after Me.Close
       ' above.
       Select Case G_ProvinciaColegio_Prefijo
           Case "AL"

           Case Else
               BuscarSimilitudes()
       End Select
       AlmacenarPuntoControl("PC-1-5", "MostrarContrato " & L_codExpediente)
       Return MostrarContrato
   End Function

End Class

Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports ClosedXML.Excel


Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    Public WithEvents GridColegiados As System.Windows.Forms.DataGridView
    Public WithEvents GridPropietarios As System.Windows.Forms.DataGridView
    Public WithEvents gridClientes As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Copies everything attached to contract L_Duplicado_nContratoOriginal onto contract
    ''' L_ncontrato with four INSERT ... SELECT statements, run in order: ESTADISTICA,
    ''' CONTRATOSCOLEGIADOS, CONTRATADOPOR, then CONTRATOSPROPIETARIOS. A step runs only while
    ''' EstadoProceso is still True, so the first failure skips every later step. Steps already run
    ''' stay written, because no transaction wraps them. An original with no rows in a table inserts
    ''' nothing and still counts as success. Returns True only when all four statements ran without
    ''' an exception.
    ''' </summary>
    Private Function DUPLICAR_ESTADISTICA_CONTRATOSCOLEGIADOS_CONTRATADOPOR() As Boolean
        Dim Comando As New SqlClient.SqlCommand
        ' Holds the text for the failed step. Because later steps are skipped after a failure, at
        ' most one step sets it.
        Dim MensajeDevuelto As String
        Dim EstadoProceso As Boolean = True
        MensajeDevuelto = ""
        Dim SQL As String
        Try
            ' Each column in the INSERT list is paired by position with the SELECT list. The new
            ' contract number goes in as a quoted literal in place of ENContrato, while every
            ' other column is copied as it is. Adding a column means adding it to both lists at
            ' the same position.
            SQL = "INSERT INTO ESTADISTICA (            " & _
            "[ENContrato], " & _
        "[TipoObra], " & _
        "[DestinoPrincipal], " & _
        "[ClasePromotor], " & _
        "[NEdificios], " & _
        "[NViviendas], " & _
        "[ProteccionOficial], " & _
        "[SuperTotal], " & _
        "[SuperDestVivienda], " & _
        "[SuperDestGaraje], " & _
        "[SuperDestOtrosUsos], " & _
        "[SuperMaterialProyecto], " & _
        "[EdifSobreNPlantas]        " & _
                                       ",[EdifSobreSuperficie],[EdifSobreAltura],[EdifBajoNPlantas],[EdifBajoSuperficie],[EdifEntreMedianeras],[EdifEntreMasUnLado],[UsoEdificio],[EstudioGeotecnico],[ControlCalidad],[NivelControl],[Asegura1Colegidao],[Asegura2Colegidao]          " & _
                       ",[Asegura3Colegidao],[AseguraPromotor]      ,[Ejecucion]      ,[EdifEntreMedianerasNoProcede]      ,[EstudioGeotecnicoNoProcede]      ,[ControlCalidadNoProcede],[E_EdificiosColindantes],[ECodigoBarras]            " & _
                                                              ",[EFecha1],[EFecha2],[EFecha3],[EFecha4],[EFecha5],[EFecha6],[EFecha7],[EFecha8],[EFecha9],[EObservaciones],[EFechaImp1],[EFechaImp2],[EFechaImp3],[EFechaImp4],[EFechaImp5],[EFechaImp6],[EFechaImp7],[EFechaImp8],[EFechaImp9]      ,[ECPestadisticaConsejo]      ,[ETipoConstruccion]      ,[EDuracionObra]      ,[REF_Catastral]) " & _
                                                                                                                       " SELECT " & _
                                                                                                                              "'" & L_ncontrato & "',[TipoObra],[DestinoPrincipal],[ClasePromotor],[NEdificios] " & _
                        ",[NViviendas],[ProteccionOficial],[SuperTotal],[SuperDestVivienda],[SuperDestGaraje],[SuperDestOtrosUsos],[SuperMaterialProyecto],[EdifSobreNPlantas]            " & _
                        ",[EdifSobreSuperficie],[EdifSobreAltura],[EdifBajoNPlantas],[EdifBajoSuperficie],[EdifEntreMedianeras],[EdifEntreMasUnLado],[UsoEdificio],[EstudioGeotecnico],[ControlCalidad],[NivelControl],[Asegura1Colegidao],[Asegura2Colegidao]          " & _
                        ",[Asegura3Colegidao],[AseguraPromotor]      ,[Ejecucion]      ,[EdifEntreMedianerasNoProcede]      ,[EstudioGeotecnicoNoProcede]      ,[ControlCalidadNoProcede],[E_EdificiosColindantes],[ECodigoBarras]            " & _
                        ",[EFecha1],[EFecha2],[EFecha3],[EFecha4],[EFecha5],[EFecha6],[EFecha7],[EFecha8],[EFecha9],[EObservaciones],[EFechaImp1],[EFechaImp2],[EFechaImp3],[EFechaImp4],[EFechaImp5],[EFechaImp6],[EFechaImp7],[EFechaImp8],[EFechaImp9]      ,[ECPestadisticaConsejo]      ,[ETipoConstruccion]      ,[EDuracionObra]      ,[REF_Catastral] " & _
                        "            FROM ESTADISTICA WHERE ENCONTRATO=" & L_Duplicado_nContratoOriginal

            ' The one SqlCommand is reused for all four steps, and only its CommandText changes.
            ' ExecuteNonQuery needs cn to be open already.
            Comando.Connection = cn
            Comando.CommandText = SQL
            Comando.ExecuteNonQuery()
        Catch ex As Exception
            ' The logged text includes the full SQL statement, so the failing statement can be
            ' seen in the error store.
            AlmacenarERROR("Incidencia-115", SQL & " " & ex.Message, _
                        "DUPLICAR_ESTADISTICA_CONTRATOSCOLEGIADOS_CONTRATADOPOR", False)
            MensajeDevuelto = "Error al crear la estadística"
            EstadoProceso = False
        End Try

        If EstadoProceso = True Then
            Try
                ' Percentages, MUSAAT coverage, IRPF, IVA, invoice fields and the five member
                ' colegiado/percentage pairs are copied. cantidad, SRC, Total and PrimerPlazo are
                ' written as 0, so the new contract starts with no amounts.
                SQL = "INSERT INTO CONTRATOSCOLEGIADOS ( [CNContrato],[CCColegiado],[Porcentage],[cantidad]," & _
        "[CoberturaMusaat],[SRC],[Total],[PrimerPlazo],[Irpf],[CC_musaatPlus],[IVA]," & _
               "[cTablaFactColegio],[cTablaFactAgencia],[cNumFactColegio],[cNumFactAgencia],[cFactColegioPagada],[cFactAgenciaPagada] ," & _
               "[cFormaPagoDigital]      ,[cColegiado1]      ,[cPorcentaje1]      ,[cColegiado2]      ,[cPorcentaje2]      ,[cColegiado3]      ,[cPorcentaje3]      ,[cColegiado4]      ,[cPorcentaje4]      ,[cColegiado5]      ,[cPorcentaje5])  " & _
                          "                  SELECT " & _
                                                                                                                              "'" & L_ncontrato & "'," & _
                             "[CCColegiado],[Porcentage],0,[CoberturaMusaat],0,0,0,[Irpf],[CC_musaatPlus],[IVA]," & _
               "[cTablaFactColegio],[cTablaFactAgencia],[cNumFactColegio],[cNumFactAgencia],[cFactColegioPagada],[cFactAgenciaPagada] ," & _
               "[cFormaPagoDigital]      ,[cColegiado1]      ,[cPorcentaje1]      ,[cColegiado2]      ,[cPorcentaje2]      ,[cColegiado3]      ,[cPorcentaje3]      ,[cColegiado4]      ,[cPorcentaje4]      ,[cColegiado5]      ,[cPorcentaje5] " & _
                            "            FROM CONTRATOSCOLEGIADOS WHERE CNCONTRATO=" & L_Duplicado_nContratoOriginal

                Comando.Connection = cn
                Comando.CommandText = SQL
                Comando.ExecuteNonQuery()
            Catch ex As Exception
                AlmacenarERROR("Incidencia-116", SQL & " " & ex.Message, _
                            "DUPLICAR_ESTADISTICA_CONTRATOSCOLEGIADOS_CONTRATADOPOR", False)
                MensajeDevuelto = "Error al crear la CONTRATOSCOLEGIADOS"
                EstadoProceso = False
            End Try
        End If

        If EstadoProceso = True Then
            Try
                ' Only the owner codes are copied, and each one is attached to the new contract
                ' number.
                SQL = "INSERT INTO CONTRATADOPOR (CPORCONTRATO,CPORPROPIETARIO) " & _
            " SELECT '" & L_ncontrato & "',CPORPROPIETARIO FROM CONTRATADOPOR WHERE CPORCONTRATO=" & L_Duplicado_nContratoOriginal

                Comando.Connection = cn
                Comando.CommandText = SQL
                Comando.ExecuteNonQuery()
            Catch ex As Exception
                AlmacenarERROR("Incidencia-117", SQL & " " & ex.Message, _
                            "DUPLICAR_ESTADISTICA_CONTRATOSCOLEGIADOS_CONTRATADOPOR", False)
                MensajeDevuelto = "Error al crear la CONTRATADOPOR"
                EstadoProceso = False
            End Try
        End If

        If EstadoProceso = True Then
            Try
                ' Unlike the colegiados copy, amounts such as Cantidad, PrimerPlazo and
                ' CP_CantIRPF are copied unchanged.
                SQL = "INSERT INTO CONTRATOSPROPIETARIOS " & _
                    "([CNContrato],[CCodPropietario],[Porcentaje],[Cantidad],[PrimerPlazo],[Irpf],[CP_CantIRPF],[CP_Colegiado],[CP_IVA],[CP_IRPF]) " & _
                        " SELECT " & _
                        "'" & L_ncontrato & "'," & _
                        "[CCodPropietario],[Porcentaje],[Cantidad],[PrimerPlazo],[Irpf],[CP_CantIRPF],[CP_Colegiado],[CP_IVA],[CP_IRPF] " & _
                        "FROM CONTRATOSPROPIETARIOS WHERE CNContrato=" & L_Duplicado_nContratoOriginal

                Comando.Connection = cn
                Comando.CommandText = SQL
                Comando.ExecuteNonQuery()
            Catch ex As Exception
                AlmacenarERROR("Incidencia-117-2", SQL & " " & ex.Message, _
                            "DUPLICAR_ESTADISTICA_CONTRATOSCOLEGIADOS_CONTRATADOPOR", False)
                MensajeDevuelto = "Error al crear la CONTRATASPROPIETARIOS"
                EstadoProceso = False
            End Try
        End If

        ' A single warning at the end names the step that failed. No message is shown on success.
        If EstadoProceso = False Then MsgBox("Duplicado con errores" & vbCrLf & MensajeDevuelto, MsgBoxStyle.Exclamation)

        ' Assigning to the function name sets the return value. It is True only if no step raised
        ' an exception.
        DUPLICAR_ESTADISTICA_CONTRATOSCOLEGIADOS_CONTRATADOPOR = EstadoProceso
    End Function

     
        ''' <summary>
        ''' Only HonorariosPropiedad is wired to this handler. A typed period is swallowed and a
        ''' comma keystroke is sent in its place, so decimals in that box are always entered with a
        ''' comma. The Select Case on the control name lets other boxes share the handler later.
        ''' </summary>
        Private Sub PulsarTecla_CajasTexto(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles HonorariosPropiedad.KeyPress
        Dim InputText As TextBox = sender
        Dim NombreCaja As String

        'ESTABLECE EL COLOR DE LA BACKGROUND DE LAS CAJAS DE TEXTO
        InputText.BackColor = Color.White

        NombreCaja = InputText.Name
        Select Case NombreCaja
            Case "HonorariosPropiedad"
                Select Case e.KeyChar
                    Case "."c
                        ' SendKeys.Send("{,}") types a comma into the focused box, and e.Handled =
                        ' True stops the original period from being inserted. Without both steps
                        ' the box would show ".," or only ".".
                        SendKeys.Send("{,}")
                        e.Handled = True
                End Select

        End Select
    End Sub

    ''' <summary>
    ''' Opens the colegiado search dialog modally and passes it this form through FormContratos
    ''' together with the caller tag "fcontratos". Any error while opening it is only logged.
    ''' </summary>
    Private Sub cmdAnadirColegiado_Click(sender As System.Object, e As System.EventArgs) Handles cmdAnadirColegiado.Click
        Try

            Dim adb As New fbusquedacol
            ' The shared G_Temp_codColegiado is cleared before the dialog opens, so it holds 0
            ' until the dialog sets a new value.
            G_Temp_codColegiado = 0
            adb.QuienMeLlamo = "fcontratos"
            adb.lblOcultarNuevo.Visible = True
            adb.FormContratos = Me
            adb.ShowDialog()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-106", ex.Message, "fcontratos - cmdAnadirColegiado", False)
        End Try
    End Sub

    ''' <summary>
    ''' Adds one colegiado, or a sociedad with its members, to contract L_ncontrato. A code of 0
    ''' does nothing. The percentage is asked with a default of 100. A non-numeric answer, including
    ''' the empty string from Cancel, inserts nothing and shows no message. Afterwards
    ''' GridColegiados is reloaded and repainted.
    ''' </summary>
    Public Sub AgregarColegiado(ByVal Colegiado As Long)

        Dim EstadoOperacion, Porcentaje As String
        Dim Importe As Double
        Dim bolPorcentaje As Boolean = False
        Dim SQL, Campos_Sociedad, Valores_Sociedad, MusaatPlus, StrMusaatPlus As String
        Dim ContadorRegistrosColegiados As Integer
        Dim ComandoSociedades As SqlCommand
        Dim DatosSociedades As DataTable
        SQL = ""
        Campos_Sociedad = ""
        Valores_Sociedad = ""
        StrMusaatPlus = ""
        MusaatPlus = ""
        EstadoOperacion = ""
        ContadorRegistrosColegiados = 1

        If Not Colegiado = 0 Then
            Porcentaje = InputBox("Porcentaje participación COLEGIADO", "Contratos", 100)

            If IsNumeric(Porcentaje) Then
                ' The decimal comma becomes a dot so the value can go straight into the SQL text
                ' as a number, for example "50,5" becomes 50.5.
                Porcentaje = Replace(Porcentaje, ",", ".")
                Importe = CDbl(Porcentaje)
                bolPorcentaje = True
            End If
            ' LanzarSQL_String is compared with the text "NULL". When it returns that,
            ' StrMusaatPlus stays empty and the insert stores ''. Apostrophes are doubled, so O'X
            ' is stored through the literal 'O''X'.
            MusaatPlus = LanzarSQL_String("Select MUSAATPLUS FROM COLEGIADOS WHERE ccolegiado=" & Colegiado, "cn")
            If Not MusaatPlus = "NULL" Then StrMusaatPlus = Replace(MusaatPlus, "'", "''")
            StrMusaatPlus = "'" & StrMusaatPlus & "'"

            If bolPorcentaje = True Then

                Try
                    ComandoSociedades = New SqlCommand
                    DatosSociedades = New DataTable
                    ' When the colegiado is a sociedad, SOCIEDADCOLEGIADOS lists its members. Each
                    ' row adds numbered columns ccolegiadoN, cPorcentajeN and cc_MUSAATPLUSN. For
                    ' example, two members give ccolegiado1, cPorcentaje1, ccolegiado2 and
                    ' cPorcentaje2, with the matching values kept in the same order.
                    SQL = "Select codcolegiado, participacion,musaatplus from SOCIEDADCOLEGIADOS,COLEGIADOS WHERE CCOLEGIADO=CODSOCIEDAD AND  CODSOCIEDAD=" & Colegiado
                    ComandoSociedades = New SqlClient.SqlCommand(SQL, cn)
                    DatosSociedades.Load(ComandoSociedades.ExecuteReader())
                    For Each row As DataRow In DatosSociedades.Rows
                        If Not IsDBNull(row("codcolegiado")) Then
                            Campos_Sociedad = Campos_Sociedad & ",ccolegiado" & ContadorRegistrosColegiados
                            Valores_Sociedad = Valores_Sociedad & "," & row("codcolegiado")
                        Else
                            bolPorcentaje = False
                            EstadoOperacion = "Error en la creación de la sociedad"
                        End If
                        If Not IsDBNull(row("participacion")) Then
                            Campos_Sociedad = Campos_Sociedad & ",cPorcentaje" & ContadorRegistrosColegiados
                            Valores_Sociedad = Valores_Sociedad & "," & Replace(row("participacion"), ",", ".")

                        Else
                            ' A member without participacion only leaves out its cPorcentajeN
                            ' column and records a warning. The insert still goes ahead.
                            EstadoOperacion = "La sociedad elegida no tiene asignado correctamente porcentajes de participación"
                        End If
                        'musaatplus
                        If Not IsDBNull(row("musaatplus")) Then
                            Campos_Sociedad = Campos_Sociedad & ",cc_MUSAATPLUS" & ContadorRegistrosColegiados
                            Valores_Sociedad = Valores_Sociedad & ",'" & Replace(CStr(row("musaatplus")), "'", "''") & "'"
                        End If

                        ' The counter goes up once per member row even when some of that row's
                        ' fields were skipped, so N always follows the row order of the query.
                        ContadorRegistrosColegiados = ContadorRegistrosColegiados + 1
                    Next
                    DatosSociedades = Nothing
                    ComandoSociedades = Nothing

                    'FINAL TRATAMIENTO SOCIEDADES
                    SQL = "insert into CONTRATOSCOLEGIADOS (CNContrato,CCColegiado,Porcentage,cc_musaatPlus"
                    ' A counter above 1 means at least one member row was read. With no rows, only
                    ' the four base columns are inserted.
                    If ContadorRegistrosColegiados > 1 Then SQL = SQL & Campos_Sociedad
                    ' Porcentaje is the dot-decimal text from above. StrMusaatPlus is already
                    ' quoted, and Valores_Sociedad begins with its own comma.
                    SQL = SQL & ") VALUES (" & L_ncontrato & "," & Colegiado & "," & Porcentaje & "," & StrMusaatPlus


                    If ContadorRegistrosColegiados > 1 Then SQL = SQL & Valores_Sociedad
                    SQL = SQL & ")"
                    Dim comando As New SqlClient.SqlCommand
                    comando.Connection = cn
                    comando.CommandText = SQL
                    comando.ExecuteNonQuery()

                    ' The WHERE clause joins COLEGIADOS to CONTRATOSCOLEGIADOS for this contract.
                    ' pintar_Grid then repaints the refreshed grid.
                    cargarGridColegiados(" WHERE CCOLEGIADO=CCCOLEGIADO AND CNContrato=" & L_ncontrato)
                    pintar_Grid()
                    ' Warnings gathered from member rows are shown only after the insert has
                    ' succeeded.
                    If Not EstadoOperacion = "" Then MsgBox(EstadoOperacion, MsgBoxStyle.Exclamation)
                Catch ex As Exception
                    AlmacenarERROR("Incidencia-107", SQL & ex.Message, "fcontratos - AgregarColegiado", False)
                    MsgBox("Incidencia, no se pudo agregar al colegiado")
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes one CONTRATOSCOLEGIADOS row by its CC_Clave key, so if the same colegiado appears
    ''' twice only the selected row goes. The name and official number are used only in the
    ''' confirmation text.
    ''' </summary>
    Private Sub cmdQuitarColegiado_Click(sender As System.Object, e As System.EventArgs) Handles cmdQuitarColegiado.Click

        Dim sqlBorrar, Nombre, NºColegiado As String
        Dim ClaveRegistro As Long
        ' The row is taken from the first selected cell. With nothing selected, the handler does
        ' nothing.
        If GridColegiados.SelectedCells.Count = 0 Then Exit Sub
        Nombre = GridColegiados.Rows(GridColegiados.SelectedCells(0).RowIndex).Cells("Nombre").Value
        NºColegiado = GridColegiados.Rows(GridColegiados.SelectedCells(0).RowIndex).Cells("ccolegiadooficial").Value
        ClaveRegistro = GridColegiados.Rows(GridColegiados.SelectedCells(0).RowIndex).Cells("cc_clave").Value

        sqlBorrar = "Delete from CONTRATOSCOLEGIADOS WHERE CC_Clave=" & ClaveRegistro
        Dim Decision As Integer = 1
        ' MsgBox returns 1 (MsgBoxResult.Ok) when OK is pressed, so the delete runs only on OK.
        ' Cancel returns 2.
        If Decision = MsgBox("¿Desea eliminar del contrato al colegiado " & NºColegiado & " " & Nombre & "?", MsgBoxStyle.OkCancel) Then
            Try
                Dim comando As New SqlClient.SqlCommand
                comando.Connection = cn
                comando.CommandText = sqlBorrar
                comando.ExecuteNonQuery()
                cargarGridColegiados(" WHERE CCOLEGIADO=CCCOLEGIADO AND CNContrato=" & L_ncontrato)
            Catch ex As Exception
                AlmacenarERROR("Incidencia-108", sqlBorrar & ex.Message, "fcontratos - cmdQuitarColegiado_Click", False)
                MsgBox("Incidencia, no se pudo agregar al colegiado")
            End Try
            ' The grid is repainted whether or not the delete succeeded.
            pintar_Grid()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same owner search dialog as cmdAnadirPropietario. The caller tag
    ''' "fcontratos-clientes" is what tells the two uses apart.
    ''' </summary>
    Private Sub cmdAgregarCliente_Click(sender As System.Object, e As System.EventArgs) Handles cmdAgregarCliente.Click
        Try
            Dim adb As New fbusquedapro
            adb.QuienMeLlamo = "fcontratos-clientes"
            adb.FormContratos = Me
            adb.ShowDialog()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-170", ex.Message, "fcontratos - cmdAnadirPropitario", False)
        End Try
    End Sub

    Private Sub cmdAnadirPropietario_Click(sender As System.Object, e As System.EventArgs) Handles cmdAnadirPropietario.Click
        Try
            Dim adb As New fbusquedapro
            adb.QuienMeLlamo = "fcontratos"
            adb.FormContratos = Me
            adb.ShowDialog()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-110", ex.Message, "fcontratos - cmdAnadirPropitario", False)
        End Try
    End Sub
    ''' <summary>
    ''' Adds a row to CONTRATOSPROPIETARIOS, which feeds gridClientes. Unlike AgregarColegiado, a
    ''' non-numeric answer or Cancel falls back to 100 instead of aborting. A code of 0 does
    ''' nothing, and errors are only logged.
    ''' </summary>
    Public Sub AgregarCliente(ByVal codPropietario As Long)
        Dim SQLpropietario, Porcentaje As String
        SQLpropietario = ""
        If Not codPropietario = 0 Then
            Try
                Porcentaje = InputBox("Porcentaje en el expediente para el Propietario", "Porcentaje", "100")
                If Not IsNumeric(Porcentaje) Then
                    Porcentaje = "100"
                End If
                ' The comma becomes a dot for the SQL number literal, for example "33,5" becomes
                ' 33.5.
                Porcentaje = Replace(Porcentaje, ",", ".")
                SQLpropietario = "INSERT INTO CONTRATOSPROPIETARIOS (CNCONTRATO ,CCODPROPIETARIO,PORCENTAJE) VALUES (" & L_ncontrato & "," & codPropietario & "," & Porcentaje & ")"
                Dim comandoPropitario As New SqlClient.SqlCommand
                comandoPropitario.Connection = cn
                comandoPropitario.CommandText = SQLpropietario
                comandoPropitario.ExecuteNonQuery()

                cargarGridClientes("SELECT ccodpropietario, Porcentaje, cif, Nombre FROM CONTRATOSPROPIETARIOS, PROPIETARIOS WHERE CCODPROPIETARIO=CODPROPIETARIO AND CNContrato=" & L_ncontrato)

            Catch ex As Exception
                AlmacenarERROR("Incidencia-109", SQLpropietario & ex.Message, "fcontratos - AgregarColegiado", False)

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Adds a row to CONTRATADOPOR, which feeds GridPropietarios. No percentage is asked. The
    ''' reload query still reads PORCENTAJE from the joined tables.
    ''' </summary>
    Public Sub AgregarPropietario(ByVal codPropietario As Long)
        Dim SQLpropietario As String
        SQLpropietario = ""
        If Not codPropietario = 0 Then
            Try
                SQLpropietario = "INSERT INTO CONTRATADOPOR (CPorContrato ,CPorPropietario) VALUES (" & L_ncontrato & "," & codPropietario & ")"
                Dim comandoPropitario As New SqlClient.SqlCommand
                comandoPropitario.Connection = cn
                comandoPropitario.CommandText = SQLpropietario
                comandoPropitario.ExecuteNonQuery()

                cargarGridPropietarios("SELECT CODPROPIETARIO,cif, nombre, municipio,Direccion,cp,provincia,PORCENTAJE from PROPIETARIOS,CONTRATADOPOR WHERE codpropietario=cporpropietario AND cporcontrato=" & L_ncontrato)

            Catch ex As Exception
                AlmacenarERROR("Incidencia-109", SQLpropietario & ex.Message, "fcontratos - AgregarColegiado", False)

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Deletes by contract and owner code, so every CONTRATOSPROPIETARIOS row for that owner on
    ''' this contract is removed, and then gridClientes is reloaded.
    ''' </summary>
    Private Sub cmdEliminarCliente_Click(sender As System.Object, e As System.EventArgs) Handles cmdEliminarCliente.Click

        Dim sqlBorrar, Nombre, CifPropietario, CodPropietario As String

        ' Name, cif and code are all read from the row of the first selected cell. With nothing
        ' selected, the handler does nothing.
        If gridClientes.SelectedCells.Count = 0 Then Exit Sub
        Nombre = gridClientes.Rows(gridClientes.SelectedCells(0).RowIndex).Cells("Nombre").Value
        CifPropietario = gridClientes.Rows(gridClientes.SelectedCells(0).RowIndex).Cells("cif").Value
        CodPropietario = gridClientes.Rows(gridClientes.SelectedCells(0).RowIndex).Cells("ccodpropietario").Value

        sqlBorrar = "Delete from CONTRATOSPROPIETARIOS WHERE CNContrato=" & L_ncontrato & " and cCODpropietario=" & CodPropietario
        Dim Decision As Integer = 1
        If Decision = MsgBox("¿Desea eliminar del contrato al Propietario " & CifPropietario & " " & Nombre & "?", MsgBoxStyle.OkCancel) Then
            Try
                Dim comando As New SqlClient.SqlCommand
                comando.Connection = cn
                comando.CommandText = sqlBorrar
                comando.ExecuteNonQuery()
                cargarGridClientes("SELECT ccodpropietario, Porcentaje, cif, Nombre FROM CONTRATOSPROPIETARIOS, PROPIETARIOS WHERE CCODPROPIETARIO=CODPROPIETARIO AND CNContrato=" & L_ncontrato)
            Catch ex As Exception
                AlmacenarERROR("Incidencia-171", sqlBorrar & ex.Message, "fcontratos - cmdQuitarColegiado_Click", False)
                MsgBox("Incidencia, no se pudo agregar al colegiado")
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Same flow as cmdEliminarCliente_Click, but it removes the owner from CONTRATADOPOR and
    ''' reloads GridPropietarios.
    ''' </summary>
    Private Sub cmdQuitarPropiedad_Click(sender As System.Object, e As System.EventArgs) Handles cmdQuitarPropiedad.Click

        Dim sqlBorrar, Nombre, CifPropietario, CodPropietario As String

        If GridPropietarios.SelectedCells.Count = 0 Then Exit Sub
        Nombre = GridPropietarios.Rows(GridPropietarios.SelectedCells(0).RowIndex).Cells("Nombre").Value
        CifPropietario = GridPropietarios.Rows(GridPropietarios.SelectedCells(0).RowIndex).Cells("cif").Value
        CodPropietario = GridPropietarios.Rows(GridPropietarios.SelectedCells(0).RowIndex).Cells("CODPROPIETARIO").Value

        sqlBorrar = "Delete from CONTRATADOPOR WHERE CPorContrato=" & L_ncontrato & " and cporpropietario=" & CodPropietario
        Dim Decision As Integer = 1
        If Decision = MsgBox("¿Desea eliminar del contrato al Propietario " & CifPropietario & " " & Nombre & "?", MsgBoxStyle.OkCancel) Then
            Try
                Dim comando As New SqlClient.SqlCommand
                comando.Connection = cn
                comando.CommandText = sqlBorrar
                comando.ExecuteNonQuery()
                cargarGridPropietarios("SELECT CODPROPIETARIO,cif, nombre, municipio,Direccion,cp,provincia,PORCENTAJE from PROPIETARIOS,CONTRATADOPOR WHERE codpropietario=cporpropietario AND cporcontrato=" & L_ncontrato)
            Catch ex As Exception
                AlmacenarERROR("Incidencia-108", sqlBorrar & ex.Message, "fcontratos - cmdQuitarColegiado_Click", False)
                MsgBox("Incidencia, no se pudo agregar al colegiado")
            End Try

        End If
    End Sub
    ''' <summary>
    ''' The tariff button only forwards to CALCULARTARIFA.
    ''' </summary>
    Private Sub sub_cmdTarifa(sender As System.Object, e As System.EventArgs) Handles cmdTarifa.Click
        CALCULARTARIFA()
    End Sub
End Class

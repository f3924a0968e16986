Imports System.Globalization
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.IO
''' <summary>
''' Manages the incidents of one contract, using two grids. GridIncidencias shows a reusable catalog
''' of incident texts from listaincidencias. GridIncidenciasDetectadas shows the incidents recorded
''' for L_ncontrato in contratosincidencias2 and is bound through MiEnlazador, with ADAPTADOR
''' writing its changes back. Double-clicking a catalog entry inserts it as PENDIENTE for the
''' contract, saves pending grid edits and re-queries. The pending incidents then feed an email
''' draft, an SMS list, a Word sheet and, in one province, a Word denial resolution saved into the
''' case folder. In this class only MostrarIncidencias assigns ADAPTADOR, so a caller must run it
''' before any save.
''' </summary>
Public Class fincidencias
    ''' <summary>
    ''' Created by MostrarIncidencias from its SELECT. The SqlCommandBuilder attached there
    ''' generates the INSERT, UPDATE and DELETE commands that GuardarIncidenciasDetectadas uses, so
    ''' the SELECT must include the key column ID.
    ''' </summary>
    Public ADAPTADOR As SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Holds the DataTable filled by MostrarIncidencias. GuardarIncidenciasDetectadas casts
    ''' DataSource back to DataTable, so it must always hold one.
    ''' </summary>
    Dim MiEnlazador As New BindingSource()
    Public L_ncontrato As String
    Public L_codigoObra As String
    ''' <summary>
    ''' While True, MostrarIncidencias applies the column layout. The handlers set it to False
    ''' before re-querying, and nothing in this class sets it back to True.
    ''' </summary>
    Dim sw As Boolean = True
    ''' <summary>
    ''' Set by cell edits and cleared only by a successful save. CerrarFormulario checks it to
    ''' decide whether to ask before closing.
    ''' </summary>
    Dim vModificado As Boolean = False
    Public L_codExpediente As String
    ''' <summary>
    ''' Set to True by GenerarDenegatoriaVisado when cncontratoexportacion is greater than 0.
    ''' Nothing in this class resets it, so it stays True for later calls on the same form.
    ''' </summary>
    Public EsDigital As Boolean = False

    ''' <summary>
    ''' GenerarDenegatoriaVisado joins each Base value (taken from globals) with the matching
    ''' relative path read for the contract to build the folder where the resolution is written.
    ''' </summary>
    Public L_RutaExpediente_Desktop As String = ""
    Public L_RutaExpediente_Desktop_Base As String = ""
    Public L_RutaExpediente_Cloud As String = ""
    Public L_RutaExpediente_Cloud_Base As String = ""

    Private Sub fincidencias_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim vSQL As String

        ' The denial menu item is shown only when G_ProvinciaColegio equals BADAJOZ; UCase makes
        ' the comparison case-insensitive.
        Me.GenerarDocumentoDenegaciónDeVisadoToolStripMenuItem.Visible = False
        If UCase(G_ProvinciaColegio) = "BADAJOZ" Then
            Me.GenerarDocumentoDenegaciónDeVisadoToolStripMenuItem.Visible = True
        End If

        vSQL = "select * from listaincidencias order by LIIncidencia asc"
        CargarIncidencias(vSQL)


    End Sub

    ''' <summary>
    ''' Clears the catalog grid and refills it from any query that returns LIClave and LIIncidencia.
    ''' On failure the error is only logged and the grid stays empty.
    ''' </summary>
    Private Sub CargarIncidencias(ByVal query As String)
        Try
            Dim DATA As New DataTable
            Dim Mensaje As String = ""

            GridIncidencias.Rows.Clear()
            Dim comando As New SqlClient.SqlCommand(query, cn)
            DATA = New DataTable

            DATA.Load(comando.ExecuteReader)
            DATA.TableName = "TABLALECTURA"

            For Each row As DataRow In DATA.Rows()

                ' Column 0 keeps the hidden key used by CmdEliminar_Click, and column 1 keeps the
                ' text that is copied to the contract on double-click.
                GridIncidencias.Rows.Add(row("LIClave"), row("LIIncidencia"))

            Next

            DATA = Nothing
            comando = Nothing

            GridIncidencias.Columns(0).Visible = False
            GridIncidencias.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Catch ex As Exception
            AlmacenarERROR("Incidencia-XX", "Error: " & Err.Description, "fincidencias - CargarIncidencias", False)

        End Try

    End Sub

    ''' <summary>
    ''' Binds the contract incidents grid to a fresh table filled from vSQL. Each call replaces the
    ''' bound table, so unsaved edits in the previous table are dropped unless they were saved
    ''' first.
    ''' </summary>
    Public Sub MostrarIncidencias(ByVal vSQL As String)
        Dim c As Integer
        Try
            ADAPTADOR = New SqlClient.SqlDataAdapter(vSQL, cn)
            Dim cb As New SqlClient.SqlCommandBuilder(ADAPTADOR)

            'TABLA
            c = 0
            Dim tabla As New DataTable

            tabla.Locale = System.Globalization.CultureInfo.InvariantCulture
            ADAPTADOR.Fill(tabla)

            MiEnlazador.DataSource = tabla

            c = 1
            GridIncidenciasDetectadas.DataSource = MiEnlazador

            If sw = True Then
                c = 2

                GridIncidenciasDetectadas.Columns("ID").HeaderText = "ID"
                GridIncidenciasDetectadas.Columns("CIContrato").HeaderText = "Contrato"
                GridIncidenciasDetectadas.Columns("CIResponsable").HeaderText = "Responsable"
                GridIncidenciasDetectadas.Columns("CIResponsable").ReadOnly = True
                GridIncidenciasDetectadas.Columns("CIIncidencia").HeaderText = "Incidencia"
                GridIncidenciasDetectadas.Columns("CIFecha").HeaderText = "Fecha"
                ' Index 5 relies on the column order of the SELECT used by the callers (ID,
                ' CIFecha, CIContrato, CIResponsable, CIIncidencia, CIEstado, CIFechaSolucion),
                ' where position 5 is CIEstado.
                GridIncidenciasDetectadas.Columns(5).HeaderText = "Estado"
                GridIncidenciasDetectadas.Columns("CIFechaSolucion").HeaderText = "Fecha Solución"

                GridIncidenciasDetectadas.Columns("ID").Visible = False
                GridIncidenciasDetectadas.Columns("CIContrato").Visible = False


                c = 3
                ' Removes the generated text column for CIEstado. After the removal,
                ' CIFechaSolucion moves to index 5, and the insert below puts the combo back at 5,
                ' so the original order is restored.
                GridIncidenciasDetectadas.Columns.Remove("CIEstado")

                c = 4
                ' crear una columna de lista desplegable

                c = 5
                ' The combo is bound through DataPropertyName to the same CIEstado field, so
                ' picking PENDIENTE or SOLUCIONADO still writes to the bound table that gets
                ' saved.
                Dim DropCencelar As DataGridViewComboBoxColumn = CrearComboBoxGrid("CIEstado")

                c = 6
                GridIncidenciasDetectadas.Columns.Insert(5, DropCencelar)

                c = 7
                GridIncidenciasDetectadas.RowHeadersWidth = 20
                c = 8
                GridIncidenciasDetectadas.Columns("CIResponsable").Width = 100
                c = 9
                GridIncidenciasDetectadas.Columns("CIIncidencia").Width = 450
                c = 10
                GridIncidenciasDetectadas.Columns("CIFecha").Width = 85
                c = 11
                ' Columns(5) is now the combo column inserted above, not the removed text column.
                GridIncidenciasDetectadas.Columns(5).Width = 120
                c = 12
                GridIncidenciasDetectadas.Columns("CIFechaSolucion").Width = 115


            End If

        Catch ex As Exception

            AlmacenarERROR("Incidencia-182", "CONTRATO : " & L_ncontrato & " Error en detectarerror: " & c & " " & Err.Description, "MostrarIncidencias - fincidencias", False)
        End Try

    End Sub

    ''' <summary>
    ''' Builds a drop-down column bound to the named field with exactly two choices. A stored value
    ''' outside those two items makes the grid raise DataError, which is handled below.
    ''' </summary>
    Private Function CrearComboBoxGrid(ByVal NombreColuma As String) As DataGridViewComboBoxColumn
        Dim DropCancelar As New DataGridViewComboBoxColumn()
        Try
            ' crear una columna de lista desplegable
            With DropCancelar
                .DataPropertyName = NombreColuma
                .HeaderText = "Estado"
                .DropDownWidth = 160
                .Width = 90
                .MaxDropDownItems = 5
                .FlatStyle = FlatStyle.Flat
                ' agrega elementos a la lista desplegable
                .Items.Add("PENDIENTE")
                .Items.Add("SOLUCIONADO")
            End With
        Catch ex As Exception

        End Try
        ' devolver la columna
        Return DropCancelar

    End Function

    Private Function ComandoContrato(ByVal consulta As String) As SqlClient.SqlCommand
        Dim comando As New SqlClient.SqlCommand(consulta, cn)
        comando.Parameters.AddWithValue("@contrato", L_ncontrato & "")
        Return comando
    End Function

    Private Sub CmdGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGuardar.Click
        GuardarIncidenciasDetectadas()

    End Sub

    ''' <summary>
    ''' Sends every added, changed and deleted row of the bound table through ADAPTADOR's generated
    ''' commands. If ADAPTADOR was never created, the exception is caught like any other: the
    ''' failure label is shown, and vModificado stays True so closing still asks for confirmation.
    ''' </summary>
    Private Sub GuardarIncidenciasDetectadas()

        Try
            ' TABLA
            ADAPTADOR.Update(DirectCast(MiEnlazador.DataSource, DataTable))

            LblMensajes2.Text = "GUARDADO CORRECTAMENTE"
            LblMensajes2.Visible = True
            vModificado = False

        Catch ex As Exception
            LblMensajes2.Text = "No se ha podido guardar"
            LblMensajes2.Visible = True

            AlmacenarERROR("Incidencia-XX", ex.Message, "fincidencias GuardarIncidenciasDetectadas", False)


            Beep()

        End Try
    End Sub

    Private Sub CmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSalir.Click
        CerrarFormulario()
    End Sub

    ''' <summary>
    ''' Asks for confirmation only when there are unsaved edits. Choosing Cancel leaves the form
    ''' open.
    ''' </summary>
    Private Sub CerrarFormulario()
        If vModificado Then
            If MsgBox("¿ Deseas salir sin guardar cambios ?", MsgBoxStyle.OkCancel, "Salir de incidencias") = MsgBoxResult.Ok Then
                Dispose()
                Close()
            End If

        Else
            Dispose()
            Close()

        End If

    End Sub

    Private Sub GridIncidencias_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridIncidencias.CellClick
        ' The catalog delete button stays disabled until a cell is clicked, and CmdEliminar_Click
        ' disables it again after every attempt.
        CmdEliminar.Enabled = True
    End Sub

    Private Sub GridIncidencias_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridIncidencias.CellDoubleClick
        ' A RowIndex of -1 means the header was clicked, which has no row to copy.
        If e.RowIndex < 0 Then Exit Sub
        Dim lCadena As String

        With Me.GridIncidencias
            lCadena = .Rows(e.RowIndex).Cells(1).Value
        End With

        Dim vSQL As String
        ' The new contract incident always starts as PENDIENTE, with the server date formatted as
        ' dd/MM/yyyy and the current user as responsible.
        Dim comandoInsertar As SqlClient.SqlCommand = ComandoContrato("INSERT INTO contratosincidencias2 (CIContrato,CIIncidencia,CIEstado,CIFecha,CIResponsable) VALUES (@contrato,@incidencia,'PENDIENTE',@fecha,@responsable)")
        comandoInsertar.Parameters.AddWithValue("@incidencia", lCadena & "")
        comandoInsertar.Parameters.AddWithValue("@fecha", Format(G_FechaServidor_S, "dd/MM/yyyy"))
        comandoInsertar.Parameters.AddWithValue("@responsable", G_Usuario_Nombre & "")
        Try
            comandoInsertar.ExecuteNonQuery()
        Catch ex As Exception
            ' An insert failure is only logged; the method still saves and re-queries, so the grid
            ' simply shows no new row.
            AlmacenarERROR("Incidencia-XX", ex.Message, "fincidencias GridIncidencias_CellDoubleClick", False)
        End Try

        ' Sorting CIEstado ascending puts PENDIENTE rows before SOLUCIONADO ones, and within each
        ' state the newest CIFecha comes first.
        vSQL = "Select ID,CIFecha,CIContrato,CIResponsable,CIIncidencia,CIEstado,CIFechaSolucion from CONTRATOSINCIDENCIAS2 where CIContrato='" & L_ncontrato & "' order by CIEstado, CIFecha desc"

        sw = False
        ' Saves the grid's pending edits before MostrarIncidencias replaces the bound table, so
        ' they are not lost.
        GuardarIncidenciasDetectadas()
        MostrarIncidencias(vSQL)

    End Sub

    Private Sub CmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNuevo.Click
        Dim Cadena As String = ""

        Try
            Cadena = InputBox("Concepto de la nueva incidencia", "Nueva Incidencia")
            ' Cancelling InputBox returns an empty string. The text is cut to 500 characters
            ' before trimming, and an empty result creates nothing.
            Cadena = Trim(Microsoft.VisualBasic.Left(Cadena, 500))
            If Cadena = "" Then Exit Sub
            Dim sqltext As String
            Dim comandoInsertar As New SqlClient.SqlCommand("INSERT INTO ListaIncidencias (LIIncidencia) VALUES (@incidencia)", cn)
            comandoInsertar.Parameters.AddWithValue("@incidencia", Cadena & "")
            comandoInsertar.ExecuteNonQuery()

            sqltext = "SELECT * FROM ListaIncidencias order by LIIncidencia asc"
            ' Reloads the full catalog, so any filter typed in TextBox1 is no longer applied even
            ' though its text remains.
            CargarIncidencias(sqltext)
            LblMensajes.Text = "NUEVA INCIDENCIA CREADA CORRECTAMENTE"
            LblMensajes.Visible = True

        Catch ex As Exception
            LblMensajes.Text = "No se ha podido guardar"
            LblMensajes.Visible = True

            AlmacenarERROR("Incidencia-XX", ex.Message, "fincidencias CmdNuevo_Click", False)

            Beep()
        End Try

    End Sub

    Private Sub CmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEliminar.Click

        Try
            If MsgBox("Va a eliminar la incidicendia: " & GridIncidencias.CurrentRow.Cells(1).Value, MsgBoxStyle.OkCancel, "Eliminar incidencia") = MsgBoxResult.Ok Then
                ' Deletes by the key in hidden column 0 of the current row. If no row is current,
                ' the exception falls into the catch and shows the failure label.
                Dim vSQL As String = "DELETE FROM listaincidencias WHERE LIClave=" & GridIncidencias.CurrentRow.Cells(0).Value
                LanzarSQL(vSQL, "cn")
                vSQL = "SELECT * FROM ListaIncidencias order by LIIncidencia asc"
                CargarIncidencias(vSQL)
                LblMensajes.Text = "INCIDENCIA ELIMINADA CORRECTAMENTE"
                LblMensajes.Visible = True
            End If

        Catch ex As Exception
            LblMensajes.Text = "No se ha podido eliminar"
            LblMensajes.Visible = True

            AlmacenarERROR("Incidencia-XX", ex.Message, "fincidencias CmdEliminar_Click", False)

            Beep()
        End Try
        CmdEliminar.Enabled = False
    End Sub

    Private Sub GridIncidenciasDetectadas_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridIncidenciasDetectadas.CellClick
        CmdEliminar2.Enabled = True
    End Sub

    ''' <summary>
    ''' Handling this event keeps the grid from showing its default error dialog. The same date
    ''' message is written to LblMensajes whatever caused the error, and this handler does not make
    ''' the label visible.
    ''' </summary>
    Private Sub GridIncidenciasDetectadas_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles GridIncidenciasDetectadas.DataError

        Try
            LblMensajes.Text = "Fecha no válida. Introduce una fecha correcta"

        Catch ex As Exception

            AlmacenarERROR("Incidencia-XX", ex.Message, "fincidencias - GridIncidenciasDetectadas_DataError", False)
        End Try
    End Sub

    Private Sub CmdEnviar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEnviar.Click
        ' Saving first means the PENDIENTE query in EnviarEmail reads the states the user just set
        ' in the grid.
        GuardarIncidenciasDetectadas()
        EnviarEmail()
    End Sub

    ''' <summary>
    ''' Prepares an email draft for the contract and shows it in the email dialog. Recipients are
    ''' the non-empty e-mail values of every collegiate linked to the contract, joined with commas:
    ''' for addresses a, null and b the To field becomes "a,b". The expediente, work type and date
    ''' come from the last row read. A DBNull in clasetrabajo or fechacontrato cannot convert to
    ''' String, so that case ends in the catch and no dialog is shown.
    ''' </summary>
    Private Sub EnviarEmail()
        'Envío + Email
        Dim fEmail As New email
        Dim sql As String = ""
        Dim tbl_detectarincidencias As New DataTable
        Dim con As Integer = 0
        Dim sw_email As Boolean = False
        Dim expediente As String = ""
        Dim Texto As String = ""
        Dim fechacontrato As String = ""
        Dim tipotramitacion As String = ""
        Try
            sql = "SELECT con.codexpediente, c.[e-mail] , clasetrabajo,fechacontrato FROM CONTRATOS as con, CONTRATOSCOLEGIADOS as cc, COLEGIADOS as c WHERE cc.CCColegiado=c.CColegiado AND cc.CNContrato=con.NContrato and cc.CNContrato=@contrato"

            Dim comando As SqlClient.SqlCommand = ComandoContrato(sql)
            tbl_detectarincidencias = New DataTable

            tbl_detectarincidencias.Load(comando.ExecuteReader)
            tbl_detectarincidencias.TableName = "TABLALECTURA"
            expediente = ""

            For Each row As DataRow In tbl_detectarincidencias.Rows()
                expediente = row(0)
                tipotramitacion = row("clasetrabajo")
                fechacontrato = row("fechacontrato")

                If Not IsDBNull(row(1)) Then
                    If row(1) <> "" Then
                        ' con works as a first-address flag: 0 writes the address alone, and any
                        ' later one is prefixed with a comma.
                        If con = 0 Then
                            fEmail.txtPara.Text = row(1)
                            sw_email = True
                        Else
                            fEmail.txtPara.Text = fEmail.txtPara.Text & "," & row(1)
                        End If
                        con = 1
                    End If
                End If
            Next


            tbl_detectarincidencias = Nothing
            comando = Nothing

            ' The subject uses the codexpediente read from the query, while the body below uses
            ' L_codExpediente.
            fEmail.txtAsunto.Text = "Incidencia Expediente: " & expediente

            sql = "SELECT CIIncidencia FROM CONTRATOSINCIDENCIAS2 WHERE CIEstado='PENDIENTE' and CIContrato=@contrato"

            comando = ComandoContrato(sql)
            tbl_detectarincidencias = New DataTable

            tbl_detectarincidencias.Load(comando.ExecuteReader)
            tbl_detectarincidencias.TableName = "TABLALECTURA"


            Dim propietarios As String = ""
            propietarios = F_PROPIETARIOS_CONTRATO(L_ncontrato)
            Texto = "Su Contrato: " & L_codExpediente & vbCrLf & "Fecha Entrada: " & fechacontrato & vbCrLf & "Tipo Trabajo: " & tipotramitacion & vbCrLf

            If propietarios <> "" Then
                Texto = Texto + "Propietarios: " & propietarios & vbCrLf

            End If

            Texto += vbCrLf & "--------"
            ' The body lists only the incidents whose stored CIEstado is PENDIENTE, each after two
            ' line breaks.
            Texto += vbCrLf & "Una vez revisada la documentación aportada en el expediente de referencia, para poder continuar con su trámite se observan las siguientes incidencias:"

            con = 0

            For Each row As DataRow In tbl_detectarincidencias.Rows()
                If con = 0 Then
                    Texto = Texto & vbCrLf & vbCrLf & row("CIIncidencia")
                Else
                    Texto = Texto & vbCrLf & vbCrLf & row("CIIncidencia")
                End If

                con = 1
            Next
            Dim cadenanotapie As String
            ' An optional footer is looked up under the key email_incidencia_notapie_v1 and
            ' appended only when that lookup returns text.
            cadenanotapie = FBuscarTexto("email_incidencia_notapie_v1", "cn")
            If cadenanotapie <> "" Then
                Texto += vbCrLf & vbCrLf & cadenanotapie
            End If

            Texto += vbCrLf & vbCrLf & G_Usuario_Nombre & vbCrLf & "Técnico de Visado" & vbCrLf & G_Usuario_Mail

            fEmail.txtContenido.Text = Texto

            tbl_detectarincidencias = Nothing
            comando = Nothing

            ' sw_email becomes True once at least one address was found. Without one, the dialog
            ' is never opened and an error box is shown instead.
            If sw_email = True Then
                fEmail.HC_Contrato = L_ncontrato
                fEmail.HC_Concepto = "EMAIL INCIDENCIAS ENVIADO"
                fEmail.HC_Mensaje = "Enviado email de incidencias a " & fEmail.txtPara.Text
                fEmail.ShowDialog()
            Else
                MsgBox("Ninguno de los colegiados participantes en este contrato han facilitado su email.", MsgBoxStyle.Critical, "ERROR")
            End If




        Catch ex As Exception

            AlmacenarERROR("Incidencia-XX", ex.Message, "fincidencias CmdEnviar_Click", False)

        End Try

    End Sub
    ''' <summary>
    ''' After any edit, if the state in column 5 is SOLUCIONADO and the solution date in column 6 is
    ''' not a valid date, the server date is filled in as dd/MM/yyyy. Switching back to PENDIENTE
    ''' leaves an existing date in place.
    ''' </summary>
    Private Sub GridIncidenciasDetectadas_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles GridIncidenciasDetectadas.CellEndEdit
        vModificado = True
        If GridIncidenciasDetectadas.Rows(e.RowIndex).Cells(5).Value = "SOLUCIONADO" Then
            If Not IsDate(GridIncidenciasDetectadas.Rows(e.RowIndex).Cells(6).Value) Then
                GridIncidenciasDetectadas.Rows(e.RowIndex).Cells(6).Value = Format(G_FechaServidor_S, "dd/MM/yyyy")
                vModificado = True
            End If
        End If
    End Sub

    Private Sub CmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdImprimir.Click
        GuardarIncidenciasDetectadas()
        imprimirIncidencias()
    End Sub

    ''' <summary>
    ''' Copies the incidencias.docx template, opens it in Word through late-bound COM, fills the
    ''' bookmarks firma, texto and incidencia when they exist, and leaves Word visible for the user
    ''' without saving. Data is read from each row's bound DataRowView, so unsaved grid values are
    ''' printed too.
    ''' </summary>
    Private Sub imprimirIncidencias()
        Dim cadena As String = CopiaPlantilla(G_PathReportsNET & "incidencias.docx", "docx")
        Dim appWord As Object
        Dim wrdDoc As Object
        Dim cadena1 As String
        Dim cadena2 As String
        Dim numpendientes As Integer
        Try
            cadena1 = ""
            cadena2 = ""
            numpendientes = 0
            'cargar Word
            appWord = CreateObject("Word.Application")
            'Load document 
            wrdDoc = appWord.Documents.Add(cadena)

            ' Values read from each row's record: under Mono the grid's cells of a rebound or
            ' rearranged grid do not follow their columns' names.
            For i As Integer = 0 To GridIncidenciasDetectadas.Rows.Count - 1
                If GridIncidenciasDetectadas.Rows(i).IsNewRow Then Continue For
                Dim registro As DataRowView = GridIncidenciasDetectadas.Rows(i).DataBoundItem
                cadena1 = cadena1 & " " & registro("cifecha")
                cadena1 = cadena1 & " " & registro("ciincidencia")

                ' numpendientes acts as a per-row flag and is reset at the end of each pass, so
                ' only PENDIENTE rows reach cadena2.
                If registro("ciestado") & "" = "PENDIENTE" Then
                    numpendientes = 1
                End If
                If numpendientes = 1 Then
                    ' Each pending row ends with a line break, except when that row is at index
                    ' Count - 1. For pending rows A and C with a solved row B between them, and C
                    ' last, the result is " fA A" & vbCrLf & " fC C". If the grid shows a new-row
                    ' placeholder, the last data row is not at Count - 1, so its break is kept.
                    If i = GridIncidenciasDetectadas.Rows.Count - 1 Then
                        cadena2 = cadena2 & cadena1
                    Else
                        cadena2 = cadena2 & cadena1 & vbCrLf
                    End If

                End If
                cadena1 = ""
                numpendientes = 0
            Next

            Dim sql As String
            Dim cp As String
            cp = G_ProvinciaColegio_Prefijo
            ' With the prefix CO, the signature has an extra "Técnico de Visado" line between the
            ' name and the email.
            If cp = "CO" Then
                If wrdDoc.Bookmarks.Exists("firma") Then wrdDoc.Bookmarks.Item("firma").Range.Text = G_Usuario_Nombre & vbCrLf & "Técnico de Visado" & vbCrLf & G_Usuario_Mail
            Else
                If wrdDoc.Bookmarks.Exists("firma") Then wrdDoc.Bookmarks.Item("firma").Range.Text = G_Usuario_Nombre & vbCrLf & G_Usuario_Mail
            End If

            ' Each bookmark is filled only if the template has it, so a template without one of
            ' them still opens.
            If wrdDoc.Bookmarks.Exists("texto") Then wrdDoc.Bookmarks.Item("texto").Range.Text = cabeceracontrato()
            If wrdDoc.Bookmarks.Exists("incidencia") Then wrdDoc.Bookmarks.Item("incidencia").Range.Text = cadena2

            appWord.Visible = True

        Catch ex As Exception
            MsgBox("No puede abrirse el fichero: " & cadena)
            CerrarWord(appWord)

            AlmacenarERROR("Incidencia-64", ex.Message, "fincidencias - CmdImprimir_Click", False)

        End Try

    End Sub

    Private Sub SalirToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalirToolStripMenuItem2.Click
        CerrarFormulario()
    End Sub

    Private Sub HojaAyuntamientoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HojaAyuntamientoToolStripMenuItem.Click
        ' Unlike CmdImprimir_Click, this does not save first. The sheet still shows the current
        ' grid values because it reads the bound rows.
        imprimirIncidencias()
    End Sub

    Private Sub GuardarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripMenuItem.Click
        GuardarIncidenciasDetectadas()
    End Sub

    Private Sub CmdEliminar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEliminar2.Click
        Try
            ' Cell 4 is CIIncidencia and cell 0 is ID, following the column order of the query
            ' used to bind the grid.
            If MsgBox("Va a eliminar la incidicendia: " & GridIncidenciasDetectadas.CurrentRow.Cells(4).Value, MsgBoxStyle.OkCancel, "Eliminar incidencia") = MsgBoxResult.Ok Then
                Dim vSQL As String = "DELETE FROM contratosincidencias2 WHERE id=" & GridIncidenciasDetectadas.CurrentRow.Cells(0).Value
                ' The row is deleted directly in the database, and then the table is re-queried.
                ' Other edits in the grid are not saved before it is replaced.
                LanzarSQL(vSQL, "cn")

                vSQL = "Select ID,CIFecha,CIContrato,CIResponsable,CIIncidencia,CIEstado,CIFechaSolucion from CONTRATOSINCIDENCIAS2 where CIContrato='" & L_ncontrato & "' order by CIEstado, CIFecha desc"

                sw = False
                MostrarIncidencias(vSQL)
                LblMensajes2.Text = "INCIDENCIA ELIMINADA CORRECTAMENTE"
                LblMensajes2.Visible = True
            End If

        Catch ex As Exception
            LblMensajes2.Text = "No se ha podido eliminar"
            LblMensajes2.Visible = True

            AlmacenarERROR("Incidencia-XX", ex.Message, "fincidencias CmdEliminar2_Click", False)
            Beep()

        End Try
        CmdEliminar2.Enabled = False

    End Sub

    Private Sub GenerarDocumentoDenegaciónDeVisadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GenerarDocumentoDenegaciónDeVisadoToolStripMenuItem.Click
        GenerarDenegatoriaVisado()
    End Sub

    ''' <summary>
    ''' Works out the case folder for the contract and writes the denial resolution into its otros
    ''' subfolder. A contract is treated as digital when cncontratoexportacion is greater than 0.
    ''' Digital contracts take their relative path from cRutacarpetacloud, or from
    ''' ASIGNAR_RUTA_CARPETAS when that is empty. Other contracts use cRutacarpeta, or a path
    ''' derived from L_codExpediente. The chosen path is copied into both the cloud and desktop
    ''' fields.
    ''' </summary>
    Private Sub GenerarDenegatoriaVisado()
        Dim sql As String = "SELECT * FROM CONTRATOS WHERE NContrato=@contrato"
        Dim dt As New DataTable
        Dim comando As New SqlClient.SqlCommand

        Dim dt2 As New DataTable
        dt.TableName = "tablalectura"
        comando = ComandoContrato(sql)
        dt.Load(comando.ExecuteReader)
        Try
            For Each fila As DataRow In dt.Rows()

                If Not IsDBNull(fila("cncontratoexportacion")) Then
                    If fila("cncontratoexportacion") > 0 Then EsDigital = True
                End If
                L_RutaExpediente_Desktop_Base = G_PathExpedientesAntiguosWeb
                L_RutaExpediente_Cloud_Base = G_PathCarpetasColegiadoExtranet

                If EsDigital Then
                    If Not IsDBNull(fila("cRutacarpetacloud")) Then
                        If fila("cRutacarpetacloud") <> "" Then
                            L_RutaExpediente_Cloud = fila("cRutacarpetacloud")
                        End If
                    End If
                    ' These are fields, so a value left by an earlier call on this form stays in
                    ' place when the row has no cloud path, and the lookup is then skipped.
                    If L_RutaExpediente_Cloud = "" Then
                        L_RutaExpediente_Cloud = ASIGNAR_RUTA_CARPETAS(fila("cncontratoexportacion"))
                    End If
                    L_RutaExpediente_Desktop = L_RutaExpediente_Cloud
                Else
                    If Not IsDBNull(fila("cRutacarpeta")) Then
                        If fila("cRutacarpeta") <> "" Then
                            L_RutaExpediente_Desktop = fila("cRutacarpeta")
                        Else
                            ' Built from L_codExpediente by position. For "XX2023-00123", Mid(3,4)
                            ' gives "2023" and Mid(8,5) gives "00123", so the path becomes
                            ' "2023\C_2023_00123".
                            L_RutaExpediente_Desktop = Microsoft.VisualBasic.Mid(L_codExpediente, 3, 4) & "\" & "C_" & Microsoft.VisualBasic.Mid(L_codExpediente, 3, 4) & "_" & Microsoft.VisualBasic.Mid(L_codExpediente, 8, 5)
                        End If
                    Else
                        L_RutaExpediente_Desktop = Microsoft.VisualBasic.Mid(L_codExpediente, 3, 4) & "\" & "C_" & Microsoft.VisualBasic.Mid(L_codExpediente, 3, 4) & "_" & Microsoft.VisualBasic.Mid(L_codExpediente, 8, 5)
                    End If
                    L_RutaExpediente_Cloud = L_RutaExpediente_Desktop
                End If
            Next

            dt = Nothing
            comando = Nothing

            Dim cadena As String

            ' The temporary path is used only when no relative folder is known; otherwise it is
            ' replaced by base, relative path and otros.
            cadena = NuevoFicheroTemporal("docx")

            If EsDigital Then
                If Not L_RutaExpediente_Cloud = "" Then
                    ' Cloud relative paths end in a backslash (ASIGNAR_RUTA_CARPETAS returns one),
                    ' so "otros\" is appended directly. Desktop paths have no trailing separator,
                    ' so "\otros\" is used instead.
                    cadena = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                    If Not Directory.Exists(cadena + "otros\") Then
                        Directory.CreateDirectory(cadena + "otros\")
                    End If
                    cadena += "otros\"
                End If
            Else
                If Not L_RutaExpediente_Desktop = "" Then
                    cadena = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
                    If Not Directory.Exists(cadena + "\otros") Then
                        Directory.CreateDirectory(cadena + "\otros")
                    End If
                    cadena += "\otros\"
                End If
            End If

            Dim resultado As Boolean
            ' The function returns False after showing its own error, so this message appears only
            ' on success.
            resultado = ImprimirResolucionDenegatoriaVisado(cadena)
            If resultado Then
                MsgBox("Resolución de Denegatoria de Visado generada correctamente", MsgBoxStyle.Information, "Resolución")
            End If

        Catch ex As Exception
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - ResoluciónOtorgamientoVisadoToolStripMenuItem_Click", False)

        End Try
    End Sub

    ''' <summary>
    ''' Copies the template into vRutaFichero, opens the copy in Word, fills its bookmarks, and
    ''' saves, closes and quits Word. Returns False if anything fails inside the Try. The bookmarks
    ''' are read with Item and no Exists check, so a template missing any of them fails the whole
    ''' resolution.
    ''' </summary>
    Private Function ImprimirResolucionDenegatoriaVisado(vRutaFichero As String) As Boolean
        ImprimirResolucionDenegatoriaVisado = True
        Dim txtAutor As String
        Dim txtTitulacion As String
        Dim vFecha As String
        Dim vClasetrabajo As String
        Dim sql As String = "SELECT FechaContrato, ClaseTrabajo, nombre, CColegiado, CColegiadoOficial FROM contratos, contratoscolegiados, colegiados WHERE ncontrato = CNContrato And CCColegiado = CColegiado And ncontrato = @contrato"
        Dim txtTitulados As String
        Dim txtFirmaColegios As String = ""
        Dim cadena As String
        vRutaFichero = vRutaFichero + "ResolucionDenegatoriaVisado.docx"
        FileSystem.FileCopy(G_PathReportsNET & "ResolucionDenegatoriaVisado.docx", vRutaFichero)

        txtTitulados = ""
        txtTitulacion = ""
        vFecha = ""
        vClasetrabajo = ""
        txtFirmaColegios = ""
        cadena = ""

        'Busco las propiedades del contrato para machacarlas sobre los campos del Word
        Dim dt As New DataTable
        Dim comando As New SqlClient.SqlCommand
        Dim dt2 As New DataTable
        dt.TableName = "tablalectura"
        comando = ComandoContrato(sql)
        dt.Load(comando.ExecuteReader)
        Dim appWord As Object = Nothing
        Dim wrdDoc As Object = Nothing
        Try

            appWord = CreateObject("Word.Application")
            'Load document 
            wrdDoc = appWord.Documents.open(vRutaFichero)

            For Each fila As DataRow In dt.Rows()
                txtTitulacion = f_TitulacionColegiado(fila("ccolegiado"), False)
                ' Collegiates are joined with " - ", which cadena supplies only from the second
                ' row on, giving "(code) name, degree - (code) name, degree". Date and work type
                ' keep the last non-null values read.
                txtTitulados = txtTitulados & cadena & "(" & fila("CColegiadoOficial") & ") " & fila("nombre") & ", " & txtTitulacion    'NOMBRE COMPLETO Y SU TITULACION
                cadena = " - "
                If Not IsDBNull(fila("fechacontrato")) Then vFecha = fila("fechacontrato")
                If Not IsDBNull(fila("clasetrabajo")) Then vClasetrabajo = fila("clasetrabajo")
            Next
            dt = Nothing
            comando = Nothing

            '------------------------------------------------------ BOOKMARKS --------------------------------------------------------------------------

            wrdDoc.Bookmarks.Item("fecha").Range.Text = G_ProvinciaColegio & ", " & G_FechaServidor_S_larga

            'NUMERO DE CONTRATO
            wrdDoc.Bookmarks.Item("contrato").Range.Text = L_codExpediente
            wrdDoc.Bookmarks.Item("nombre").Range.Text = txtTitulados 'DATOS DE COLEGIADOS
            'FECHA DEL CONTRATO
            wrdDoc.Bookmarks.Item("fechacontrato").Range.Text = vFecha   'FECHA DEL CONTRATO
            wrdDoc.Bookmarks.Item("obra1").Range.Text = vClasetrabajo
            wrdDoc.Bookmarks.Item("obra2").Range.Text = vClasetrabajo
            ' Takes the pending incidents from the grid rather than the database. The state is
            ' compared after UCase, and each text is followed by a line break.
            If GridIncidenciasDetectadas.Rows.Count > 0 Then
                For i As Integer = 1 To GridIncidenciasDetectadas.Rows.Count
                    If UCase(GridIncidenciasDetectadas.Rows(i - 1).Cells(5).Value) = "PENDIENTE" Then
                        txtFirmaColegios = txtFirmaColegios & GridIncidenciasDetectadas.Rows(i - 1).Cells("CIIncidencia").Value & vbCrLf
                    End If
                Next
            End If
            wrdDoc.Bookmarks.Item("incidencias").Range.Text = txtFirmaColegios

            ' Saved, closed and quit here, unlike imprimirIncidencias, which leaves Word open.
            wrdDoc.SaveAs()
            wrdDoc.close()
            appWord.quit()

        Catch ex As Exception
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "ResolucionDenegatoriaVisado.docx")

            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - ImprimirResolucionDenegatoriaVisado", False)
            ImprimirResolucionDenegatoriaVisado = False
            CerrarWord(appWord)

        End Try

    End Function

    ''' <summary>
    ''' Builds the relative cloud folder for an exported contract from a query on cnExtranet, using
    ''' the last row returned. For CodExpediente "ABC2024-0009", official code 555 and contract 9876
    ''' it returns "2024\555\9876\". With no rows it returns "\\9876\".
    ''' </summary>
    Private Function ASIGNAR_RUTA_CARPETAS(ContratoExportacion As Long) As String
        Dim Tbl As New DataTable
        Dim Exp As String = ""
        Dim CodColegiado As String = ""
        Dim comando As New SqlClient.SqlCommand()

        Dim consulta As String = " SELECT [CodExpediente],ccolegiadooficial " & _
                                 "   FROM CONTRATOSCOLEGIADOS,colegiados,CONTRATOS " & _
                                 " WHERE cncontrato = ncontrato and colegiados.ccolegiado=cccolegiado and ncontrato=" & ContratoExportacion

        comando = New SqlClient.SqlCommand(consulta, cnExtranet)
        Tbl.Load(comando.ExecuteReader)

        For Each cc As DataRow In Tbl.Rows
            Exp = cc("CodExpediente")
            CodColegiado = cc("ccolegiadooficial")
        Next

        Tbl = Nothing
        comando = Nothing

        Return Microsoft.VisualBasic.Mid(Exp, 4, 4) & "\" & CodColegiado & "\" & ContratoExportacion & "\"

    End Function

    ''' <summary>
    ''' Saves the grid, then builds a short SMS text with the expediente, the first 20 characters of
    ''' the work type and every PENDIENTE incident on its own line. It cuts that text to 160
    ''' characters and passes it, with a query for the contract's collegiates aliased as codigo,
    ''' Movil and nombre, to a ListaSMS form shown without blocking.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim sql As String = ""
        Dim tbl_detectarincidencias As New DataTable
        Dim con As Integer = 0
        Dim expediente As String = ""
        Dim Texto As String = ""
        Dim fechacontrato As String = ""
        Dim tipotramitacion As String = ""
        Dim cadprofesional As String = ""
        sql = "SELECT con.codexpediente, c.[e-mail], clasetrabajo, fechacontrato, c.ccolegiadooficial, c.movil, c.nombre,con.cctp,con.cchkredap FROM CONTRATOS as con, CONTRATOSCOLEGIADOS as cc, COLEGIADOS as c WHERE cc.CCColegiado=c.CColegiado AND cc.CNContrato=con.NContrato and cc.CNContrato=@contrato"
        Try
            GuardarIncidenciasDetectadas()
            Dim comando As SqlClient.SqlCommand = ComandoContrato(sql)
            tbl_detectarincidencias = New DataTable

            tbl_detectarincidencias.Load(comando.ExecuteReader)
            tbl_detectarincidencias.TableName = "TABLALECTURA"
            expediente = ""
            For Each row As DataRow In tbl_detectarincidencias.Rows()
                expediente = row(0)
                tipotramitacion = row("clasetrabajo")
                fechacontrato = row("fechacontrato")
                If Not IsDBNull(row("cctp")) AndAlso CBool(row("cctp")) Then cadprofesional = "Visado"
                If Not IsDBNull(row("cchkredap")) AndAlso CBool(row("cchkredap")) Then cadprofesional = "Registrado"
            Next
            sql = "SELECT CIIncidencia FROM CONTRATOSINCIDENCIAS2 WHERE CIEstado='PENDIENTE' and CIContrato=@contrato"

            comando = ComandoContrato(sql)
            tbl_detectarincidencias = New DataTable

            tbl_detectarincidencias.Load(comando.ExecuteReader)
            tbl_detectarincidencias.TableName = "TABLALECTURA"

            Texto = "Contrato: " & L_codExpediente
            ' Left keeps at most 20 characters of the work type, and "... " is always appended,
            ' even when nothing was cut.
            Texto = Texto & " * " & Microsoft.VisualBasic.Left(tipotramitacion, 20) & "... "
            ' The separator follows the work type on the same line; only the sentence after it
            ' starts a new line.
            Texto += "--------"
            Texto += vbCrLf & " Se observan las siguientes incidencias:"
            con = 0

            For Each row As DataRow In tbl_detectarincidencias.Rows()
                If con = 0 Then
                    Texto = Texto & vbCrLf & row("CIIncidencia")
                Else
                    Texto = Texto & vbCrLf & row("CIIncidencia")
                End If
                con = 1
            Next

            Dim f_listaSMS As New ListaSMS
            sql = "SELECT con.codexpediente, c.[e-mail], clasetrabajo, fechacontrato, c.ccolegiadooficial as codigo, c.movil as Movil, c.nombre as nombre FROM CONTRATOS as con, CONTRATOSCOLEGIADOS as cc, COLEGIADOS as c WHERE cc.CCColegiado=c.CColegiado AND cc.CNContrato=con.NContrato and cc.CNContrato='" & L_ncontrato & "'"
            ' The cut applies to the whole text, so incidents past character 160 are dropped
            ' entirely or cut mid-line.
            Texto = Microsoft.VisualBasic.Left(Texto, 160)
            f_listaSMS.CargarDatos(sql, Texto)
            f_listaSMS.Show()

        Catch ex As Exception
            AlmacenarERROR("Incidencia-356", ex.Message, "fincidencias CmdSMS_Click", False)

        End Try

    End Sub
    ''' <summary>
    ''' Builds the header block for the printed sheet: expediente, entry date and work type, then
    ''' owners and collegiates when their lookups return text. If an error occurs before the first
    ''' line is built, an empty string is returned.
    ''' </summary>
    Private Function cabeceracontrato() As String
        Dim texto As String = ""
        Dim clasetrabajo As String = ""
        Dim fecha As String = ""
        Dim dt_incidencias As New DataTable
        Dim sql As String
        Dim codigoobra As String = ""
        Dim cadprov As String = ""
        Try
            sql = "SELECT CIIncidencia FROM CONTRATOSINCIDENCIAS2 WHERE CIEstado='PENDIENTE' and CIContrato='" & L_ncontrato & "'"
            cadprov = F_PROPIETARIOS_CONTRATO(L_ncontrato)

            clasetrabajo = LanzarSQL_String("Select clasetrabajo from contratos where ncontrato=" & L_ncontrato, "cn")
            fecha = LanzarSQL_String("Select fechacontrato from contratos  where ncontrato=" & L_ncontrato, "cn")

            ' Only the AS prefix adds the obra code, and only when L_codigoObra is set, preceded
            ' by 10 spaces on the same line as the expediente.
            Select Case G_ProvinciaColegio_Prefijo
                Case "AS"
                    If L_codigoObra <> "" Then
                        codigoobra = Space(10) & "Código Obra " & L_codigoObra
                    End If

            End Select


            texto = "Su expediente " & L_codExpediente & codigoobra & vbCrLf & "Fecha Entrada: " & fecha & vbCrLf & "Tipo Trabajo: " & clasetrabajo & vbCrLf

            If cadprov <> "" Then
                texto = texto & "Propietario/s: " & cadprov & vbCrLf
            End If

            Dim colegiados As String = ""
            colegiados = F_COLEGIADOS_CONTRATO(L_ncontrato, True)
            If colegiados <> "" Then
                texto = texto & "Colegiado/s: " & colegiados & vbCrLf
            End If

        Catch ex As Exception

            AlmacenarERROR("Incidencia-399", ex.Message, "cabeceracontrato", False)

        End Try

        Return texto
    End Function

    Private Sub TnumVisado2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub


    Private Sub TNumObra2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub


    Private Sub cmdNuevo_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmdPruebas_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub TNumContrato2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)


    End Sub

    Private Sub Anio_pulsarEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub


    Private Sub LimpiarOtros(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub


    Private Sub buscarincidencia_enter(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        ' Keys.Enter and Keys.Return have the same value, so either test matches the same key.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            filtrar_incidencias()
        End If
    End Sub

    Private Sub cmd_buscar_Click(sender As Object, e As EventArgs) Handles cmd_buscar.Click
        filtrar_incidencias()
    End Sub
    ''' <summary>
    ''' Reloads the catalog filtered by a substring match on LIIncidencia, or in full when the box
    ''' is empty. Apostrophes are doubled so the text stays inside the SQL literal: o'neil becomes
    ''' like '%o''neil%'. The % and _ characters still act as LIKE wildcards.
    ''' </summary>
    Private Sub filtrar_incidencias()
        Dim fin As String
        Dim inicio As String = "select * from listaincidencias"
        fin = " order by LIIncidencia asc"
        If TextBox1.Text <> "" Then
            Dim buscar_incidencias As String = " where LIIncidencia like '%" & Replace(TextBox1.Text, "'", "''") & "%'"
            inicio = inicio + buscar_incidencias
        End If
        inicio = inicio + fin
        CargarIncidencias(inicio)
    End Sub


End Class

' Button and menu handlers for the contract form, plus helpers that colour the collegiate grid,
' print the order sheet and work out the next sequential codes. Most actions that open a dependent
' dialog (digital signature, invoice notices, refresh) call Almacenar first and go on only when it
' returns True. Shared form state drives everything: L_ncontrato identifies the contract, and
' EsDigital chooses between the cloud and desktop base/relative path pairs, which are joined with
' no separator added. Dialogs receive the contract number, a folder path and often FormContrato =
' Me before ShowDialog, and most load their data through a query method before they are shown.
Imports System.Data
Imports System.Data.DataTable
Imports System.Data.SqlClient

Imports itextsharp.text
Imports itextsharp.text.pdf
Imports iTextSharp.text.html

Imports System.IO

Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

#Region "COBROS"

    ''' <summary>
    ''' Walks every row of GridColegiados and turns its text red if any warning rule matches, or
    ''' chocolate if a renunciation date is present. Each rule only sets a colour and none restores
    ''' the default. Every cell value is checked with IsDBNull first, so a null column never
    ''' triggers its rule.
    ''' </summary>
    Private Sub pintar_Grid()
        Try
            Dim siBaja As Boolean
            Dim dgr As DataGridViewRow
            For Each dgr In GridColegiados.Rows

                ' For the Alicante, Badajoz and Tenerife colleges the conmusat rule is skipped
                ' entirely. Every other college paints the row red when the value is anything
                ' other than True.
                Select Case (UCase(G_ProvinciaColegio))
                    Case ("ALICANTE"), ("BADAJOZ"), ("TENERIFE")

                    Case Else
                        If IsDBNull(dgr.Cells("conmusat").Value) = False Then
                            If (dgr.Cells("conmusat").Value <> True) Then
                                dgr.DefaultCellStyle.ForeColor = Color.Red
                            End If
                        End If
                End Select

                If IsDBNull(dgr.Cells("Incom_Activo").Value) = False Then
                    If (dgr.Cells("Incom_Activo").Value = True) Then
                        dgr.DefaultCellStyle.ForeColor = Color.Red
                    End If
                End If
                If IsDBNull(dgr.Cells("Inhab_Activo").Value) = False Then
                    If (dgr.Cells("Inhab_Activo").Value = True) Then
                        dgr.DefaultCellStyle.ForeColor = Color.Red
                    End If
                End If

                If IsDBNull(dgr.Cells("SITUACION").Value) = False Then
                    If (UCase(dgr.Cells("SITUACION").Value) <> "ALTA") Then
                        dgr.DefaultCellStyle.ForeColor = Color.Red
                    End If
                End If

                If IsDBNull(dgr.Cells("CSITUACION").Value) = False Then
                    siBaja = False
                    Dim Mensaje As String = UCase(dgr.Cells("CSITUACION").Value)

                    ' Substring matches catch any wording that contains these stems, for example
                    ' "EMBARGADO" or "SUSPENSION TEMPORAL". The other three states must match
                    ' exactly after UCase, so "No visar" matches but "No visar aún" does not.
                    If (Mensaje.IndexOf("EMBARG") >= 0) Then siBaja = True
                    If (Mensaje.IndexOf("SUSPENS") >= 0) Then siBaja = True
                    If (UCase(dgr.Cells("CSITUACION").Value) = "NO EJERCIENTE") Or (UCase(dgr.Cells("CSITUACION").Value) = "DEUDOR") Or (UCase(dgr.Cells("CSITUACION").Value) = "NO VISAR") Or (siBaja) Then
                        dgr.DefaultCellStyle.ForeColor = Color.Red
                    End If
                End If

                ' This check runs last, so chocolate overrides any red set above for the same row.
                ' Once a single row has a date, the whole column is made visible, and nothing here
                ' hides it again.
                If IsDBNull(dgr.Cells("ccfecharenuncia0").Value) = False Then
                    If IsDate(dgr.Cells("ccfecharenuncia0").Value) = True Then
                        GridColegiados.Columns("ccfecharenuncia0").Visible = True
                        dgr.DefaultCellStyle.ForeColor = Color.Chocolate
                    End If
                End If

            Next
        Catch ex As Exception
            ' The first row that throws ends the loop, so the rows after it keep whatever colour
            ' they already had. The error is only logged.
            AlmacenarERROR("Incidencia-236", ex.Message, "contratos GridColegiados_CellFormatting", False)
        End Try
    End Sub

    Private Sub GridColegiados_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles GridColegiados.CellFormatting

    End Sub

    Private Sub cargarGridFacturacion(query As String)

    End Sub

    ''' <summary>
    ''' Opens the help page in the default browser through the shell.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles cmdImprimir.Click
        Process.Start("http://soporte.example/c02-02-00-contrato/")
    End Sub

    Private Sub CmdSalir_Click(sender As System.Object, e As System.EventArgs) Handles CmdSalir.Click
        Salir()
    End Sub

    ''' <summary>
    ''' With pending changes (L_Modificacion), OK saves and the form closes only if Almacenar
    ''' returns True, so a failed save keeps the form open. Cancel closes without saving. With no
    ''' changes, the form closes straight away.
    ''' </summary>
    Private Sub Salir()
        Dim Retorno As Boolean = False
        If L_Modificacion Then
            If (vbOK = MsgBox("Desea guardar los cambios", MsgBoxStyle.OkCancel, Nothing)) Then
                Retorno = Almacenar()

            Else
                Retorno = True
            End If
        Else
            Retorno = True
        End If

        If Retorno Then Me.Close()
    End Sub

#End Region

    Private Sub Button2_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Closes directly and skips the save prompt that Salir shows.
    ''' </summary>
    Private Sub SalirToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles SalirToolStripMenuItem2.Click
        Me.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles cmdEstadistica.Click
        Abrir_Form_Estadistica()
    End Sub

#Region "estadistica"
    ''' <summary>
    ''' Opens the statistics dialog modally with copies of the contract's measurements. Any field
    ''' whose text isn't numeric is sent as 0, so an empty SUPERFICIE reaches the dialog as "0"
    ''' rather than blank.
    ''' </summary>
    Private Sub Abrir_Form_Estadistica()
        Dim f As New festadistica
        f.Text = Me.Text
        f.L_NContrato = L_ncontrato
        f.FormContrato = Me
        f.txtEsTColegiado.Text = CodExpediente.Text

        If IsNumeric(SUPERFICIE.Text) Then
            f.TColegiado49.Text = SUPERFICIE.Text
        Else
            f.TColegiado49.Text = 0
        End If
        If IsNumeric(PRESUPUESTO.Text) Then
            f.TColegiado53.Text = PRESUPUESTO.Text
        Else
            f.TColegiado53.Text = 0
        End If
        If IsNumeric(PEMseguridad.Text) Then
            f.TColegiado66.Text = PEMseguridad.Text
        Else
            f.TColegiado66.Text = 0
        End If

        If IsNumeric(VOLUMEN.Text) Then
            f.Volumen.Text = VOLUMEN.Text
        Else
            f.Volumen.Text = 0
        End If
        ' Loads the statistics rows for this contract before ShowDialog, so the dialog opens
        ' already filled. The contract number is concatenated without quotes.
        f.MostrarEstadistica("Select * from ESTADISTICA WHERE ENCONTRATO=" & L_ncontrato)
        f.ShowDialog()
    End Sub

#End Region

    ''' <summary>
    ''' Saves first. The signature dialog opens only when Almacenar succeeds, and then the expedient
    ''' folder is created if missing. fFirmaDigital is used through its default form instance, so
    ''' its fields are set on that shared instance right before it is shown.
    ''' </summary>
    Private Sub cmdFirmaDigital_click(sender As Object, e As EventArgs) Handles cmdFirmaDigital.Click
        Dim Ruta As String
        Dim L_expediente As String

        L_expediente = CodExpediente.Text

        If Almacenar() Then

            Try

                If EsDigital Then
                    Ruta = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                Else
                    Ruta = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
                End If

                If Not Directory.Exists(Ruta) Then
                    Directory.CreateDirectory(Ruta)
                End If

                fFirmaDigital.ccodigoCSV.Text = ccodigoCSV.Text
                fFirmaDigital.L_ccodigoCEV = L_ccodigoCEV

                fFirmaDigital.L_ncontrato = L_ncontrato
                fFirmaDigital.L_codExpediente = L_expediente
                fFirmaDigital.FormContrato = Me

                fFirmaDigital.ShowDialog()
            Catch ex As Exception
                ' Any failure here is only logged, and the user sees no message.
                AlmacenarERROR("Incidencia-89", ex.Message, "SellarYFirmarToolStripMenuItem_Click", False)
            End Try
        End If

    End Sub

    Private Sub HojaAyuntamientoToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub HojaDeEncargoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HojaDeEncargoToolStripMenuItem.Click
        ImprimirHojadeEncargo()
    End Sub

    ''' <summary>
    ''' Dispatches on the college's province. Ruta starts as a new temporary PDF path, and only
    ''' Granada, Huesca and Albacete pass it on. Provinces not listed print nothing.
    ''' </summary>
    Private Sub ImprimirHojadeEncargo()

        Dim Ruta As String
        Ruta = NuevoFicheroTemporal("pdf")


        Select Case UCase(G_ProvinciaColegio)
            Case "ALICANTE"
                Call imprimirNotaEncargoAL(L_ncontrato)

            Case "BADAJOZ"
                Call imprimirNotaEncargoBA(L_ncontrato)

            Case "BURGOS"
                imprimirNotaEncargoBU(L_ncontrato)
            Case "GRANADA"

                ' When the relevant relative path is set, the temp path is replaced by base &
                ' relative & "\otros\HojaEncargo.pdf", creating "otros" if needed. With an empty
                ' relative path, the temporary file from above is kept.
                If (EsDigital) Then

                    If (L_RutaExpediente_Cloud <> "") Then
                        Ruta = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud

                        If Not Directory.Exists(Ruta & "\otros") Then
                            Directory.CreateDirectory(Ruta & "\otros")
                        End If

                        Ruta = Ruta & "\otros\HojaEncargo.pdf"
                    End If

                Else

                    If (L_RutaExpediente_Desktop <> "") Then
                        Ruta = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop

                        If Not Directory.Exists(Ruta & "\otros") Then
                            Directory.CreateDirectory(Ruta & "\otros")
                        End If

                        Ruta = Ruta & "\otros\HojaEncargo.pdf"
                    End If

                End If

                imprimirNotaEncargoGR(L_ncontrato, Ruta)


            Case "NAVARRA"
                Call imprimirNotaEncargoNA(L_ncontrato)

            Case "HUESCA"

                If (EsDigital) Then

                    If (L_RutaExpediente_Cloud <> "") Then
                        Ruta = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud

                        If Not Directory.Exists(Ruta & "\otros") Then
                            Directory.CreateDirectory(Ruta & "\otros")
                        End If

                        Ruta = Ruta & "\otros\HojaEncargo.pdf"
                    End If

                Else

                    If (L_RutaExpediente_Desktop <> "") Then
                        Ruta = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop

                        If Not Directory.Exists(Ruta & "\otros") Then
                            Directory.CreateDirectory(Ruta & "\otros")
                        End If

                        Ruta = Ruta & "\otros\HojaEncargo.pdf"
                    End If

                End If

                ' Huesca writes to the path chosen above. Albacete reuses this same routine and
                ' argument but always gets the temporary file.
                imprimirNotaEncargoHU(L_ncontrato, True, Ruta)

            Case "ALBACETE"

                imprimirNotaEncargoHU(L_ncontrato, True, Ruta)

        End Select
    End Sub
    ''' <summary>
    ''' Opens the expedient folder in the shell, creating it first if it doesn't exist. Any failure,
    ''' such as an empty or invalid path, is reported on lblmensajes rather than logged.
    ''' </summary>
    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click

        Dim Ruta As String
        Try
            If EsDigital Then
                Ruta = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
            Else
                Ruta = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
            End If

            If Not Directory.Exists(Ruta) Then
                Directory.CreateDirectory(Ruta)
            End If

            Process.Start(Ruta)
        Catch ex As Exception
            lblmensajes.Visible = True
            lblmensajes.Text = "No se puede hallar la ruta especificada"
        End Try
    End Sub

    Private Sub cmdCFO_Click(sender As Object, e As EventArgs)
    End Sub


    ''' <summary>
    ''' Only tipo "DIGITAL" (in any case) yields a code: "D-" &amp; ANIO &amp; "/" followed by
    ''' Codigo passed to PonerrellenocadIzq with width 5 and "0". Codigo "42" gives "D-" &amp; ANIO
    ''' &amp; "/00042". Any other tipo returns an empty string.
    ''' </summary>
    Public Function ConvertirCodigo(ByVal tipo As String, ByVal Codigo As String, ByVal ANIO As String) As String
        Dim Retorno As String = ""
        Dim Expediente As String = ""
        Dim Aux As Long = 0D

        Select Case UCase(tipo)
            Case "DIGITAL"

                Retorno = "D-" & ANIO & "/"
                Expediente = PonerrellenocadIzq(Codigo, 5, "0")

            Case Else

        End Select

        Return Retorno & Expediente
    End Function

    ''' <summary>
    ''' Builds the next code for the server's current year by finding the highest existing one.
    ''' EXPEDIENTE and OBRA use MAX and VISADO uses TOP(1) with a descending sort; both pick the
    ''' greatest code string for the year. The result keeps the prefix C-, V- or E-, then the year
    ''' and "/".
    ''' </summary>
    Public Function CalcularCodigo(ByVal tipo As String) As String
        Dim Cod As String

        Dim Sql As String
        Dim Codigo As String = ""
        Dim Comienzo As String
        Dim Retorno As String
        Dim Aux As Long = 0D

        Select Case UCase(tipo)
            Case "EXPEDIENTE"
                Sql = "SELECT MAX(CODEXPEDIENTE) FROM CONTRATOS where fechacontrato>='1/1/" & Year(G_FechaServidor_S) & "'"
                Comienzo = "C-" & Year(G_FechaServidor_S) & "/"


            Case "VISADO"
                Sql = "SELECT TOP(1) CODVISADO FROM CONTRATOS where FECHAVISADO>='1/1/" & Year(G_FechaServidor_S) & "' ORDER BY CODVISADO DESC"
                Comienzo = "V-" & Year(G_FechaServidor_S) & "/"

            Case "OBRA"
                Sql = "SELECT MAX(cCodigoobra) FROM CONTRATOS where fechacontrato>='1/1/" & Year(G_FechaServidor_S) & "'"
                Comienzo = "E-" & Year(G_FechaServidor_S) & "/"


        End Select

        Try
            Dim adaptadorContra As New SqlCommand
            Dim datReparacion As New DataTable
            Dim dr1 As DataRow

            adaptadorContra = New SqlCommand(Sql, cn)
            datReparacion.Load(adaptadorContra.ExecuteReader())

            ' The loop keeps the last non-null value, so a null MAX leaves Codigo empty.
            For Each dr1 In datReparacion.Rows
                If (IsDBNull(dr1.Item(0)) = False) Then Codigo = dr1.Item(0)
            Next

            ' Numbering restarts at 00001 unless the found code is exactly 12 characters and ends
            ' in five digits. For example, a stored "C-YYYY/00041" takes "00041", becomes 41 + 1 =
            ' 42, and goes through PonerrellenocadIzq with width 5 to give the new suffix.
            Cod = "00001"
            'CALCULAR

            If (Codigo <> "" And Len(Codigo) = 12) Then
                Cod = Microsoft.VisualBasic.Right(Codigo, 5)
                If IsNumeric(Cod) Then
                    Aux = CLng(Cod)

                    Aux = Aux + 1
                    Cod = PonerrellenocadIzq(Aux, 5, 0)
                End If

            End If


            Retorno = Comienzo & Cod

            datReparacion = Nothing
            adaptadorContra = Nothing
        Catch ex As Exception
            ' On failure the error is logged and shown, and Retorno is returned without ever being
            ' assigned. An unrecognised tipo leaves Sql unset and also ends here.
            AlmacenarERROR("Incidencia-CalcularCodigo", ex.Message, "fContratos - CalcularCodigo", False)
            MsgBox("No se ha podido calcular el código: " & ex.Message, MsgBoxStyle.Exclamation, Nothing)
        End Try


        Return Retorno
    End Function

#Region "CALCULAR AVISOS FACTURAS"
    ''' <summary>
    ''' Opens the invoice-notice dialog only after a successful save. It passes the expedient folder
    ''' path without creating the folder.
    ''' </summary>
    Private Sub cmdCalcular_Click(sender As Object, e As EventArgs) Handles cmdCalcular.Click
        If Almacenar() Then
            Dim f As New C_Avisos_Facturas
            f.FormContrato = Me
            f.lblExpediente.Text = L_codExpediente
            f.L_ncontrato = L_ncontrato
            If EsDigital Then
                f.L_RutaCarpeta = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
            Else
                f.L_RutaCarpeta = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
            End If
            f.ShowDialog()
        End If
    End Sub

#End Region

    Private Sub Button10_Click(sender As Object, e As EventArgs)

    End Sub


    Private Sub Abrir_Incidencias(sender As Object, e As EventArgs) Handles cmdIncidencias.Click
        Incidencias()
    End Sub

    ''' <summary>
    ''' Copies both path pairs and EsDigital so the incidents form can resolve the folder itself. It
    ''' then loads this contract's incidents, matching CIContrato as a quoted string, before showing
    ''' the dialog modally.
    ''' </summary>
    Private Sub Incidencias()
        Dim f As New fincidencias
        f.EsDigital = EsDigital
        f.L_RutaExpediente_Desktop = L_RutaExpediente_Desktop
        f.L_RutaExpediente_Desktop_Base = L_RutaExpediente_Desktop_Base
        f.L_RutaExpediente_Cloud = L_RutaExpediente_Cloud
        f.L_RutaExpediente_Cloud_Base = L_RutaExpediente_Cloud_Base
        f.L_codExpediente = L_codExpediente
        f.L_codigoObra = txtcodObra.Text
        f.L_ncontrato = L_ncontrato
        f.LblMensajes.Visible = False
        f.LblMensajes2.Visible = False
        f.MostrarIncidencias("Select ID,CIContrato,CIResponsable,CIIncidencia,CIFecha,CIEstado,CIFechaSolucion from CONTRATOSINCIDENCIAS2 where CIContrato='" & L_ncontrato & "'")
        f.ShowDialog()

    End Sub

    Private Sub Cctp_BackColorChanged(sender As Object, e As EventArgs) Handles Cctp.BackColorChanged

    End Sub

    Private Sub Cctp_CheckedChanged(sender As Object, e As EventArgs) Handles Cctp.CheckedChanged
    End Sub

    Private Sub Cctp_MouseClick(sender As Object, e As MouseEventArgs) Handles Cctp.MouseClick
    End Sub

    Private Sub CnewVia_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CnewVia.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Almacenar's result is ignored, and the form stays open either way.
    ''' </summary>
    Private Sub GuardarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GuardarToolStripMenuItem.Click
        Almacenar()
    End Sub


    Private Sub SalirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalirToolStripMenuItem.Click
        Salir()
    End Sub

    ''' <summary>
    ''' Duplicates without saving first, unlike Button20.
    ''' </summary>
    Private Sub DuplicarToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles DuplicarToolStripMenuItem1.Click
        DuplicarContrato()
    End Sub

    Private Sub IncidenciasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IncidenciasToolStripMenuItem.Click
        Incidencias()
    End Sub

    Private Sub GridColegiados_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridColegiados.CellContentClick

    End Sub


    ''' <summary>
    ''' Opens the double-clicked collegiate as a non-modal MDI child of FORM_PRINCIPAL.
    ''' Double-clicking the header row gives RowIndex -1, which throws and is only logged.
    ''' </summary>
    Private Sub GridColegiados_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridColegiados.CellDoubleClick
        Try

            Dim f As New fcolegiados

            f.MdiParent = FORM_PRINCIPAL

            f.Mostrarcolegiado("Select * from Colegiados WHERE ccolegiado=" & GridColegiados.Rows(e.RowIndex).Cells("ccolegiado").Value)
            f.Show()
        Catch ex As Exception
            'se duplica
            AlmacenarERROR("Incidencia-330", "Algunas veces se va por aquí, PERO NO TIENE IMPORTANCIA " & ex.Message, "fContratos - GRID COLEGIADOS", False)
        End Try
    End Sub

    Private Sub GridPropietarios_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridPropietarios.CellContentClick

    End Sub


    ''' <summary>
    ''' Works the same way as the collegiate grid but for owners, keyed on CODPROPIETARIO. Failures
    ''' are logged without telling the user.
    ''' </summary>
    Private Sub GridPropietarios_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridPropietarios.CellDoubleClick
        Try
            Dim f As New fpropietarios
            f.MdiParent = FORM_PRINCIPAL
            f.MostrarPropietario("Select * from PROPIETARIOS WHERE codpropietario=" & GridPropietarios.Rows(e.RowIndex).Cells("CODPROPIETARIO").Value)
            f.Show()
        Catch ex As Exception
            'se duplica
            AlmacenarERROR("Incidencia-331", "Algunas veces se va por aquí, PERO NO TIENE IMPORTANCIA " & ex.Message, "fContratos - GRID PROPIETARIOS", False)
        End Try
    End Sub

    Private Sub cmdActualizar_Click(sender As Object, e As EventArgs) Handles cmdActualizar.Click
        Actualizar()
    End Sub

    ''' <summary>
    ''' Save, then unlock, then reload. Reloading before the save would throw away the edits. A
    ''' failed save skips both steps, yet the cursor is still reset.
    ''' </summary>
    Public Sub Actualizar()
        Me.Cursor = Cursors.WaitCursor
        If Almacenar() Then
            DesbloquearContrato()
            RECARGAR_CONTRATO()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Almacenar's result isn't checked, so duplication goes ahead whether or not the save
    ''' succeeded.
    ''' </summary>
    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        Almacenar()
        DuplicarContrato()
    End Sub

    Private Sub Button22_Click(sender As Object, e As EventArgs)
    End Sub


    Private Sub CodPos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CodPos.SelectedIndexChanged
    End Sub


    Private Sub Municipio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Municipio.SelectedIndexChanged
    End Sub

    Private Sub CnewDireccion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CnewDireccion.SelectedIndexChanged
    End Sub

    Private Sub CmdFinObra_Click(sender As Object, e As EventArgs) Handles CmdFinObra.Click
        ' Any failure while loading the end-of-work data is logged and shown, and the dialog doesn't open.
        Try
            Dim f As New C_CFO
            Dim Ruta As String
            f.FormContrato = Me

            ' Picks the cloud or desktop expedient folder just as the other handlers do. It
            ' doesn't create the folder here.
            If EsDigital Then
                Ruta = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
            Else
                Ruta = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
            End If

            f.L_rutaexp = Ruta
            f.L_ncontrato = L_ncontrato
            ' Loads the end-of-work dates and the three CFO checkboxes for this contract before
            ' the dialog opens modally.
            f.cargardatos("SELECT FechaFin, FechaCertificado, cchkCFOConjunto, cchkCFOUnico,cchkCFOSoloAparejador FROM contratos where NContrato='" & L_ncontrato & "'")
            f.ShowDialog()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-CmdFinObra", ex.Message, "fContratos - CmdFinObra_Click", False)
            MsgBox("No se han podido cargar los datos de fin de obra: " & ex.Message, MsgBoxStyle.Exclamation, Nothing)
        End Try


    End Sub
    End Class

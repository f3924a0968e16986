' Manages the lifetime of a contract edit form. On load it shows, hides, relabels and moves
' checkboxes and labels according to the colegio's province, then fills the lookup combos. When
' the form is shown it writes a lock row in CONTRATOS_BLOQUEO for the current contract number, and
' when it closes it deletes that row. Duplicating a contract releases the lock, clears the
' contract's identity and grids, and then reuses NuevoContrato, which resets the visado fields and
' calls Almacenar. Reloading opens a fresh instance through MostrarContrato and closes the current
' one only if that load succeeds.
Imports System.Data.SqlClient
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports ClosedXML.Excel

Partial Public Class fCONTRATOSInterno
    Inherits System.Windows.Forms.Form

    Public WithEvents gridClientes As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' L_Modificacion is set to False at the end of Load, so a True value here marks changes made
    ''' only after setup has finished.
    ''' </summary>
    Public Sub Activar_GuardarContrato()
        L_Modificacion = True
    End Sub

    ''' <summary>
    ''' Activated fires every time the form regains focus, not just once, so pintar_Grid runs again
    ''' on each activation.
    ''' </summary>
    Private Sub fCONTRATOSInterno_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        pintar_Grid()
    End Sub

    Private Sub fCONTRATOSInterno_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        DesbloquearContrato()
    End Sub

    ''' <summary>
    ''' The delete uses whatever L_ncontrato holds when it is called, so any code that changes the
    ''' number, as DuplicarContrato does, must call this first. Errors are logged rather than
    ''' raised, so closing the form continues even if the delete fails.
    ''' </summary>
    Private Sub DesbloquearContrato()
        Dim cmd As New SqlCommand
        Dim sql As String = Nothing
        Try
            sql = "DELETE FROM CONTRATOS_BLOQUEO WHERE  ncontratobloqueado=" & CStr(L_ncontrato)
            cmd.Connection = variables.cnColegio
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            funcionesGenerales.AlmacenarERROR("Incidencia-199-2", sql & " " & ex.Message, "fCONTRATOS_Shown", False)
        End Try
    End Sub

    ''' <summary>
    ''' Shown fires once per form instance, after its first display. RECARGAR_CONTRATO calls
    ''' MostrarContrato before Show, so the contract number is already loaded when the lock row is
    ''' written.
    ''' </summary>
    Private Sub fCONTRATOSInterno_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim cmd As New SqlCommand
        Dim sql As String = Nothing
        Try
            sql = "INSERT INTO CONTRATOS_BLOQUEO (ncontratobloqueado,usuario,cbCodExpediente) values (" & CStr(L_ncontrato) & ",@usuario,@codExpediente)"
            cmd.Connection = variables.cnColegio
            cmd.CommandText = sql
            ' The If(x, "") form sends an empty string in place of Nothing, so each parameter
            ' always has a value.
            cmd.Parameters.AddWithValue("@usuario", If(variables.G_Usuario_Nombre, ""))
            cmd.Parameters.AddWithValue("@codExpediente", If(L_codExpediente, ""))
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            funcionesGenerales.AlmacenarERROR("Incidencia-199-1", sql & " " & ex.Message, "fCONTRATOS_Shown", False)
        End Try
    End Sub

    ''' <summary>
    ''' Every optional checkbox first gets its default text and position, and only CGMUSAAT is made
    ''' visible. The province switch below then overrides these defaults. Provinces listed with no
    ''' statements, and any province not listed, keep the defaults.
    ''' </summary>
    Private Sub fCONTRATOSInterno_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CGMUSAAT.Visible = True
        CGMUSAAT.Text = "DAP"
        CGMUSAAT.Location = New Point(632, 211)
        DirecEjec.Visible = False
        CIT.Visible = False
        CIT.Text = "CIT"
        CIT.Location = New Point(750, 211)
        CVCTP.Visible = False
        CVCTP.Text = "VV"
        CVCTP.Location = New Point(841, 211)
        cchkvo.Visible = False
        cchkvo.Text = "VO"
        cchkvo.Location = New Point(892, 211)
        MUSAATFechaRenunciaToolStripMenuItem.Visible = False

        ' UCase makes the match case-insensitive. For example, "Cuenca" matches CUENCA, which
        ' moves CVCTP to x 800, labels it "CCP/VV" and shows cchkvo.
        Select Case UCase(variables.G_ProvinciaColegio)
            Case "BURGOS", "NAVARRA", "HUESCA"
            Case "CACERES"
            Case "CIUDAD REAL"
                CIT.Visible = True
                CVCTP.Visible = True
                cchkvo.Visible = True
                CTE.Visible = False
            Case "BALEARES"
                Representante_CIF.Visible = False
                Representante.Visible = False
                txtFecha1.Visible = True
                Label34.Text = "Fecha Visado Proyecto"
                Label36.Text = "Nº Visado Proyecto"
                CTE.Visible = False
                CIT.Visible = True
                CIT.Text = "CONTROL PROFESIONAL"
                CIT.Location = New Point(778, 211)
            Case "CUENCA"
                CVCTP.Location = New Point(800, 211)
                CVCTP.Visible = True
                CVCTP.Text = "CCP/VV"
                cchkvo.Visible = True
                CTE.Visible = False
            Case "GRANADA"
            Case "BADAJOZ"
                cchkvo.Visible = True
                cchkvo.Text = "Visado Obligatorio"
                ' Badajoz stacks the two visado checkboxes at x 778, with cchkvo at y 194 and
                ' CVCTP at y 211. CVCTP's text is assigned twice, and "Visado Voluntario" is the
                ' value that remains.
                cchkvo.Location = New Point(778, 194)
                CVCTP.Visible = True
                CVCTP.Text = "VV"
                CVCTP.Location = New Point(778, 211)
                CVCTP.Text = "Visado Voluntario"
                CTE.Visible = False
                DirecEjec.Visible = False
            Case "ALICANTE"
                DirecEjec.Text = "20% Obra Oficial"
            Case "LEON"
            Case "ALAVA"
                Label27.Text = "CP / Ayunt."
                ' Alava, Albacete, La Rioja and Cordoba relabel the postcode field and fill
                ' cmbAyuntamiento with the distinct Ayuntamiento values already stored in
                ' CONTRATOS, which GROUP BY collapses to one row each.
                funcionesGenerales.RellenarCombo("Select Ayuntamiento from CONTRATOS group by Ayuntamiento order by Ayuntamiento", cmbAyuntamiento, "cn")
            Case "ALBACETE"
                Label27.Text = "CP / Ayunt."
                funcionesGenerales.RellenarCombo("Select Ayuntamiento from CONTRATOS group by Ayuntamiento order by Ayuntamiento", cmbAyuntamiento, "cn")
            Case "TENERIFE"
                Representante_CIF.Visible = False
                Representante.Visible = False
                txtFecha1.Visible = True
                txtTexto1.Visible = True
                Label34.Text = "Fecha Visado Proyecto"
                Label36.Text = "Nº Visado Proyecto"
                CIT.Visible = True
                CIT.Text = "REDOC"
                CVCTP.Visible = True
                cchkvo.Visible = True
            Case "LA RIOJA"
                Representante_CIF.Visible = False
                Representante.Visible = False
                Label34.Text = "Fecha Visado Proyecto"
                Label36.Text = "Nº Visado Proyecto"
                CIT.Visible = True
                CIT.Text = "REDOC"
                CVCTP.Visible = True
                cchkvo.Visible = True
                CTE.Visible = False
                DirecEjec.Visible = False
                Label27.Text = "CP / Ayunt."
                funcionesGenerales.RellenarCombo("Select Ayuntamiento from CONTRATOS group by Ayuntamiento order by Ayuntamiento", cmbAyuntamiento, "cn")
            Case "CORDOBA"
                CVCTP.Visible = True
                cchkvo.Visible = True
                CTE.Visible = False
                Label27.Text = "CP / Ayunt."
                funcionesGenerales.RellenarCombo("Select Ayuntamiento from CONTRATOS group by Ayuntamiento order by Ayuntamiento", cmbAyuntamiento, "cn")
        End Select

        ' The size is fixed after the province layout, so positions set above assume a 1177 by 760
        ' form.
        Me.Width = 1177
        Me.Height = 760
        funcionesContratos.LlenarCombo_de_EstadoColegial(cmbcEstadoDigital)
        funcionesGenerales.RellenarCombo("Select Provincia from PUEBLOS group by Provincia order by provincia", Provincia, "cn")
        funcionesGenerales.RellenarCombo_Via(CnewVia)
        funcionesGenerales.RellenarCombo_Autor(RefAutor)
        ToolTip1.SetToolTip(PictureBox1, "Clic aquí para ver ayuda de esta sección")
        ToolTip1.SetToolTip(PictureBox2, "Clic aquí para ver ayuda de esta sección")
        ToolTip1.SetToolTip(PictureBox3, "Clic aquí para ver ayuda de esta sección")
        ToolTip1.SetToolTip(PictureBox4, "Clic aquí para ver ayuda de esta sección")
        ToolTip1.SetToolTip(PictureBox5, "Clic aquí para ver ayuda de esta sección")
        ToolTip1.SetToolTip(PictureBox6, "Clic aquí para ver ayuda de esta sección")
        ToolTip1.SetToolTip(PictureBox7, "Clic aquí para ver ayuda de esta sección")
        ToolTip1.SetToolTip(CVCTP, "Visado Voluntario")
        ToolTip1.SetToolTip(cchkvo, "Visado Obligatorio")
        ' Cleared last so the form starts as unmodified once the whole setup is complete.
        L_Modificacion = False
    End Sub

    ''' <summary>
    ''' The new instance becomes an MDI child of FORM_PRINCIPAL. The current form closes only when
    ''' MostrarContrato returns True, so a failed load leaves the user where they were. Closing
    ''' fires FormClosed, which deletes the lock before the new form's Shown inserts it again.
    ''' </summary>
    Private Sub RECARGAR_CONTRATO()
        Dim frm As New fCONTRATOSInterno
        frm.MdiParent = variables.FORM_PRINCIPAL
        If frm.MostrarContrato("SELECT * FROM CONTRATOS WHERE NCONTRATO=" & CStr(L_ncontrato)) Then
            Close()
            frm.Show()
        End If
    End Sub

    ''' <summary>
    ''' Clears the visado, certificate, end-date and expediente fields and sets the estado to
    ''' "ALTA". Provincia is filled only when it is empty: a Cordoba colegio forces "CORDOBA", and
    ''' any other colegio uses G_Provincia_s. The reset state is then passed to Almacenar.
    ''' </summary>
    Public Sub NuevoContrato()
        CodVisado.Text = ""
        FechaVisado.Text = ""
        FechaCertificado.Text = ""
        FechaFin.Text = ""
        CodExpediente.Text = ""
        FechaContrato.Text = ""
        cncontratoexportacion.Text = ""
        If Provincia.Text = "" Then
            Select Case UCase(variables.G_ProvinciaColegio)
                Case "CORDOBA"
                    Provincia.Text = "CORDOBA"
                Case Else
                    Provincia.Text = variables.G_Provincia_s
            End Select
        End If
        cmbcEstadoDigital.Text = "ALTA"
        Documentacion.Checked = False
        cokdescarga.Checked = False
        EsDigital = False
        Almacenar()
    End Sub

    Private Sub DuplicarContrato()
        If MsgBox("¿Desea duplicar el expediente actual?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            ' The order matters here. The lock is released and the original number saved in
            ' L_Duplicado_nContratoOriginal while L_ncontrato still holds it, and only then is it
            ' set to 0.
            DesbloquearContrato()
            L_RutaExpediente_Cloud = ""
            L_RutaExpediente_Desktop = ""
            L_Duplicado_nContratoOriginal = L_ncontrato
            L_ContratoVisado = False
            L_Duplicado = "Cod-Expediente Original: " & CodExpediente.Text
            L_ncontrato = 0
            EsDigital = False
            Observaciones.Text = " Expediente duplicado. "
            lblImportacion.Visible = False
            Select Case UCase(variables.G_ProvinciaColegio)
                ' Cuenca and Ciudad Real keep the Norma value in the copy, while every other
                ' province clears it.
                Case "CUENCA", "CIUDAD REAL"
                Case Else
                    Norma.Text = ""
            End Select
            cmdVisado.Visible = False
            lblVisado.Visible = False
            cmdEstadistica.Enabled = False
            cmdSociedad.Enabled = False
            Me.Text = "-------------- DUPLICANDO EXPEDIENTE -------------"
            lblmensajes.Visible = True
            lblmensajes.Text = "-------------- DUPLICANDO EXPEDIENTE -------------"
            ' WHERE 1=0 returns no rows, so both grids keep their columns but end up empty for the
            ' duplicate.
            cargarGridPropietarios("SELECT CODPROPIETARIO,cif, nombre, municipio,Direccion,cp,provincia,PORCENTAJE from PROPIETARIOS,CONTRATADOPOR WHERE 1=0")
            cargarGridColegiados("   WHERE  1=0")
            ' Called last, so NuevoContrato's resets and Almacenar act on the zeroed contract
            ' number.
            NuevoContrato()
        End If
    End Sub

    ''' <summary>
    ''' Builds a relative folder path from characters 4 to 7 of CodExpediente, the official
    ''' colegiado number and the contract number, read through cnExtranet. If several colegiados
    ''' match, the last row wins. For example, "ABC1234567", "850" and contract 42 give
    ''' "1234\850\42\". If no row matches, both values stay Nothing, Mid returns an empty string,
    ''' and the result starts with two backslashes, as in "\\42\".
    ''' </summary>
    Private Function ASIGNAR_RUTA_CARPETAS(ByVal ContratoExportacion As Long) As String
        Dim codExpedienteLeido As String = Nothing
        Dim colegiadoOficial As String = Nothing
        Dim cmd As New SqlCommand
        Dim tabla As New DataTable
        Dim sql As String = " SELECT [CodExpediente],ccolegiadooficial    FROM CONTRATOSCOLEGIADOS,colegiados,CONTRATOS  WHERE cncontrato = ncontrato and colegiados.ccolegiado=cccolegiado and ncontrato=" & CStr(ContratoExportacion)
        cmd = New SqlCommand(sql, variables.cnExtranet)
        tabla.Load(cmd.ExecuteReader())
        For Each fila As DataRow In tabla.Rows
            codExpedienteLeido = CStr(fila("CodExpediente"))
            colegiadoOficial = CStr(fila("ccolegiadooficial"))
        Next
        tabla = Nothing
        cmd = Nothing
        Return Mid(codExpedienteLeido, 4, 4) & "\" & colegiadoOficial & "\" & CStr(ContratoExportacion) & "\"
    End Function

End Class

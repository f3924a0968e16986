''' <summary>
''' Edits either the Inhabilitacion or the Incompatibilidad data of one member row in COLEGIADOS.
''' L_Tipo picks which one, and L_ccolegiado is the key; both are read as soon as the form loads. On
''' load the form lays itself out, shows the panel matching L_Tipo and fills both panels from a
''' single SELECT on that member. Saving builds one UPDATE for only the shown panel's columns, runs
''' it through LanzarSQL and reports the outcome in lblMensajes. A load that throws leaves saving
''' disabled.
''' </summary>
Public Class Inhab_Incom

    ''' <summary>
    ''' Only the exact strings "Inhabilitacion" and "Incompatibilidad" are acted on, both when
    ''' loading and when saving.
    ''' </summary>
    Public L_Tipo As String

    ''' <summary>
    ''' Concatenated into both the SELECT and the UPDATE WHERE clause, so it must be set before the
    ''' form is shown; left unset, the queries target CCOLEGIADO=0.
    ''' </summary>
    Public L_ccolegiado As Long

    Private Sub Inhab_Incom_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Size and positions are set in code on every load, overriding whatever the designer
        ' layout holds.
        Width = 462
        Height = 497

        Panel1.Width = 335
        ' Both panels share one location and overlap, so which one the user sees depends only on
        ' the Visible flags set below.
        Panel_Incom.Location = New Point(13, 64)
        Panel_Inhab.Location = New Point(13, 64)
        btn_guardar.Location = New Point(340, 12)
        cmdSalir.Location = New Point(340, 116)

        Text = L_Tipo
        Select Case L_Tipo
            Case "Inhabilitacion"
                Panel_Incom.Visible = False
                Panel_Inhab.Visible = True
            Case "Incompatibilidad"
                Panel_Incom.Visible = True
                Panel_Inhab.Visible = False
            ' Any other L_Tipo leaves the panels' visibility as designed, and the save button then
            ' does nothing.
            Case Else

        End Select

        f_Tooltip()
        ' Runs after the panel choice and fills both panels, whichever one is visible.
        MostrarDatos()

    End Sub

    Private Sub f_Tooltip()
        ToolTip1.SetToolTip(txtInh_fecha_inicio, "Formato: dd/mm/aaaa")
        ToolTip1.SetToolTip(txtInh_fecha_fin, "Formato: dd/mm/aaaa")
        ToolTip1.SetToolTip(txtInc_fecha_inicio, "Formato: dd/mm/aaaa")
    End Sub

    Private Sub MostrarDatos()

        Dim cmd As New SqlClient.SqlCommand
        Dim tabla1 As DataTable
        tabla1 = New DataTable


        Dim lsel As String
        lsel = "SELECT  [CColegiado] ,[Nombre],[CColegiadoOficial],[Incom_Activo],[Incom_f_inicio] ,[Incom_f_fin]" &
                "        ,[Incom_organismo]      ,[Incom_descripcion]" &
                "      ,[Inhab_Activo]" &
                "      ,[Inhab_cod_origen_inhabilitacion]" &
                "      ,[Inhab_cod_tipo_inhabilitacion]" &
                "      ,[Inhab_f_inicio]" &
                "      ,[Inhab_f_fin]" &
                "      ,[Inhab_descripcion]" &
                "      FROM [COLEGIADOS] " &
                " where CCOLEGIADO=" & L_ccolegiado

        ' The window is reused, so saving is enabled again before each load.
        btn_guardar.Enabled = True
        Try
            cmd = New SqlClient.SqlCommand(lsel, cn)
            tabla1.TableName = "Tabla"
            tabla1.Load(cmd.ExecuteReader)

            ' With no matching row the loop body never runs and the boxes keep their previous
            ' contents; if several rows matched, the last one's values would remain.
            For Each fila1 As DataRow In tabla1.Rows
                txtColegiado.Text = fila1("CColegiadooficial") & " - " & fila1("nombre")
                ' Both start dates default to the server date before the record's values are read.
                ' A member with no stored start date therefore shows today, and saving writes that
                ' date. The other fields and the message are cleared: the window is reused per member.
                txtInc_fecha_inicio.Text = G_FechaServidor_S
                txtInh_fecha_inicio.Text = G_FechaServidor_S
                txtInc_fecha_fin.Text = "" : txtInc_organismo.Text = "" : txtInc_descripcion.Text = "" : lblMensajes.Text = ""
                cmbInh_cod_origen_inhabilitacion.Text = "" : cmbInh_cod_tipo_inhabilitacion.Text = "" : txtInh_fecha_fin.Text = "" : txtInh_descripcion.Text = ""
                ' Each column is copied only when it is not DBNull, so a null leaves the default
                ' set just above.
                If Not IsDBNull(fila1("Incom_f_inicio")) Then txtInc_fecha_inicio.Text = fila1("Incom_f_inicio")
                If Not IsDBNull(fila1("Incom_f_fin")) Then Me.txtInc_fecha_fin.Text = (fila1("Incom_f_fin"))
                If Not IsDBNull(fila1("Incom_organismo")) Then txtInc_organismo.Text = fila1("Incom_organismo")
                If Not IsDBNull(fila1("Incom_descripcion")) Then txtInc_descripcion.Text = fila1("Incom_descripcion")

                If Not IsDBNull(fila1("Inhab_cod_origen_inhabilitacion")) Then cmbInh_cod_origen_inhabilitacion.Text = fila1("Inhab_cod_origen_inhabilitacion")
                If Not IsDBNull(fila1("Inhab_cod_tipo_inhabilitacion")) Then cmbInh_cod_tipo_inhabilitacion.Text = fila1("Inhab_cod_tipo_inhabilitacion")
                If Not IsDBNull(fila1("Inhab_f_inicio")) Then txtInh_fecha_inicio.Text = fila1("Inhab_f_inicio")
                If Not IsDBNull(fila1("Inhab_f_fin")) Then txtInh_fecha_fin.Text = (fila1("Inhab_f_fin"))
                If Not IsDBNull(fila1("Inhab_descripcion")) Then txtInh_descripcion.Text = fila1("Inhab_descripcion")

            Next fila1
        Catch ex As Exception
            ' A failed load is logged; the form stays open with the defaults, and saving is
            ' disabled so the record is not overwritten.
            AlmacenarERROR("Incidencia-234", ex.Message, "MostrarDatos-INCOMPAT-INHABILIT", False)
            btn_guardar.Enabled = False
        End Try


    End Sub

    Private Sub GuardarIncompatibilidades()
        Try
            Dim lsql1 = "UPDATE COLEGIADOS SET "
            Dim lsql2 = " WHERE CCOLEGIADO=" & L_ccolegiado
            Dim lcampos1 As String = ""
            Dim lcampos2 As String = ""
            Dim lcampos3 As String = ""
            Dim lcampos4 As String = ""
            Dim lcampos5 As String = ""
            Dim lcampos6 As String = ""
            Dim lcomando As String

            ' Starts as NULL and is replaced only when IsDate accepts the text, so "abc" or an
            ' empty box stores NULL. Valid dates are sent as typed, not reformatted, with any
            ' quote doubled.
            lcampos1 = "Incom_f_inicio = NULL"


            If IsDate(txtInc_fecha_inicio.Text) Then
                lcampos1 = "Incom_f_inicio = " & "'" & Replace(txtInc_fecha_inicio.Text, "'", "''") & "'"
            End If
            lcampos2 = ",Incom_f_fin = NULL"
            If IsDate(txtInc_fecha_fin.Text) Then
                lcampos2 = ",Incom_f_fin = " & "'" & Replace(txtInc_fecha_fin.Text, "'", "''") & "'"

            End If

            ' Text fields never become NULL. Blank or spaces-only input stores '', otherwise the
            ' trimmed text with quotes doubled, so " D'Ors " is written as 'D''Ors'.
            lcampos3 = ",Incom_organismo = ''"
            If Trim(txtInc_organismo.Text) <> "" Then
                lcampos3 = ",Incom_organismo = '" & Replace(Trim(txtInc_organismo.Text), "'", "''") & "'"
            End If

            lcampos4 = ",Incom_descripcion = ''"
            If Trim(txtInc_descripcion.Text) <> "" Then
                lcampos4 = ",Incom_descripcion = '" & Replace(Trim(txtInc_descripcion.Text), "'", "''") & "'"
            End If

            Dim lret As Long
            ' Only the four Incom_ columns are set, so the Inhab_ columns of the same row stay as
            ' stored; the first fragment has no leading comma and the rest do.
            lcomando = lsql1 + lcampos1 + lcampos2 + lcampos3 + lcampos4 + lsql2
            lret = LanzarSQL(lcomando, "cn")
            ' A positive return from LanzarSQL is shown as saved. Zero or less shows the error
            ' text, but nothing is logged in that branch.
            If lret > 0 Then
                lblMensajes.Text = "Guardado"
                lblMensajes.Visible = True
            Else
                lblMensajes.Text = "!!!!! Ocurrió un error al guardar !!!!"
                lblMensajes.Visible = True
            End If
        Catch ex As Exception
            ' An exception shows the same message as a failed update and is also logged under its
            ' own incidence code.
            lblMensajes.Text = "!!!!! Ocurrió un error al guardar !!!!"
            lblMensajes.Visible = True
            AlmacenarERROR("Incidencia-232", ex.Message, "GuardarIncompatibilidades", False)
        End Try

    End Sub

    Private Sub GuardarInhabilitaciones()
        Try
            Dim lsql1 = "UPDATE COLEGIADOS SET "
            Dim lsql2 = " WHERE CCOLEGIADO=" & L_ccolegiado
            Dim lcampos1 As String = ""
            Dim lcampos2 As String = ""
            Dim lcampos3 As String = ""
            Dim lcampos4 As String = ""
            Dim lcampos5 As String = ""
            Dim lcomando As String

            ' Combo codes use their Text, trimmed, whether typed or selected; an empty value
            ' stores ''.
            lcampos1 = "Inhab_cod_origen_inhabilitacion = ''"


            If Trim(cmbInh_cod_origen_inhabilitacion.Text) <> "" Then
                lcampos1 = "Inhab_cod_origen_inhabilitacion = " & "'" & Replace(Trim(cmbInh_cod_origen_inhabilitacion.Text), "'", "''") & "'"


            End If
            lcampos2 = ",Inhab_cod_tipo_inhabilitacion = ''"
            If Trim(cmbInh_cod_tipo_inhabilitacion.Text) <> "" Then
                lcampos2 = ",Inhab_cod_tipo_inhabilitacion = '" & Replace(Trim(cmbInh_cod_tipo_inhabilitacion.Text), "'", "''") & "'"

            End If

            ' Dates follow the same NULL-unless-IsDate rule as the Incom_ save.
            lcampos3 = ",Inhab_f_inicio = NULL"
            If IsDate(txtInh_fecha_inicio.Text) Then
                lcampos3 = ",Inhab_f_inicio = '" & Replace(txtInh_fecha_inicio.Text, "'", "''") & "'"
            End If

            lcampos4 = ",Inhab_f_fin = NULL"
            If IsDate(txtInh_fecha_fin.Text) Then
                lcampos4 = ",Inhab_f_fin = '" & Replace(txtInh_fecha_fin.Text, "'", "''") & "'"
            End If

            lcampos5 = ",Inhab_descripcion = ''"
            If Trim(txtInh_descripcion.Text) <> "" Then
                lcampos5 = ",Inhab_descripcion = '" & Replace(Trim(txtInh_descripcion.Text), "'", "''") & "'"

            End If

            Dim lret As Long
            ' Five Inhab_ columns are written; the Incom_ columns of the row are not touched.
            lcomando = lsql1 + lcampos1 + lcampos2 + lcampos3 + lcampos4 + lcampos5 + lsql2

            lret = LanzarSQL(lcomando, "cn")
            If lret > 0 Then
                lblMensajes.Text = "Guardado"
                lblMensajes.Visible = True
            Else
                lblMensajes.Text = "!!!!! Ocurrió un error al guardar !!!!"
                lblMensajes.Visible = True
            End If
        Catch ex As Exception
            lblMensajes.Text = "!!!!! Ocurrió un error al guardar !!!!"
            lblMensajes.Visible = True
            AlmacenarERROR("Incidencia-233", ex.Message, "GuardarInhabilitaciones", False)
        End Try

    End Sub

    ''' <summary>
    ''' Closes without saving, so edits not yet saved are lost.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    Private Sub btn_guardar_Click(sender As Object, e As EventArgs) Handles btn_guardar.Click
        ' Dispatches on the same L_Tipo that chose the visible panel, so only the shown panel's
        ' fields are saved.
        Select Case L_Tipo

            Case "Inhabilitacion"
                GuardarInhabilitaciones()
            Case "Incompatibilidad"
                GuardarIncompatibilidades()
            Case Else

        End Select
    End Sub

End Class

' Shows and edits the resignation data of one member on one contract: the resignation date and
' percentage stored on the member's contract row, plus a log of notes for that contract. A caller
' must run CargarDatos before the form loads, because Load reads the official code and connection
' name that it stores. Load resolves the internal member id, then CargarRenuncia fills the fields
' and sets the PrimeraVez and HayFecha flags, and CargarObservaciones lists the notes. Each text
' edit runs HabilitarControles, which recomputes SoloPorcentaje. The save button reads
' SoloPorcentaje to choose between a percentage-only update and a date-plus-percentage update that
' also writes a note.
Imports System.Data.SqlClient

Public Class fRenuncias
    Public FormContrato As New fCONTRATOS()
    ''' <summary>
    ''' Internal numeric key resolved in Load from CColegiadoOficial; every query that targets the
    ''' member row filters on it.
    ''' </summary>
    Private CColegiado As Long
    Private CColegiadoOficial As String

    ''' <summary>
    ''' Contract number from CargarDatos; it filters both the contract row and the notes.
    ''' </summary>
    Private L_ncontrato As Long
    ''' <summary>
    ''' True when a save should update only the percentage. HabilitarControles recomputes it, so its
    ''' value follows the current contents of the fields.
    ''' </summary>
    Private SoloPorcentaje As Boolean
    ''' <summary>
    ''' True while the stored row has no resignation date. It picks the button caption and the
    ''' wording of failure messages.
    ''' </summary>
    Private PrimeraVez As Boolean
    ''' <summary>
    ''' Mirrors whether a resignation date is stored; HabilitarControles uses it to enable the
    ''' delete button.
    ''' </summary>
    Private HayFecha As Boolean = False
    ''' <summary>
    ''' Selects the connection, "cn" or "cnColegio", and is passed to every LanzarSQL helper call.
    ''' With "cnColegio" HabilitarControles makes the form read-only and hides both action buttons.
    ''' </summary>
    Private conexion As String = "cn"

    Private Sub fRenuncias_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        ' Any connection other than "cn" switches to a grey background and the alternate panel
        ' image.
        If conexion <> "cn" Then
            Me.BackColor = Color.FromArgb(214, 214, 214)
            PictureBox1.Image = My.Resources.panelRenuncias
        End If

        ' Single quotes in the official code are doubled so the string literal keeps them
        ' verbatim.
        CColegiado = LanzarSQL_Long("Select ccolegiado from colegiados where ccolegiadooficial='" + Replace(CColegiadoOficial, "'", "''") + "'", conexion)


        ' Order matters: notes load after the record, and both end in HabilitarControles, so the
        ' last flag state comes from the filled fields.
        CargarRenuncia()
        CargarObservaciones()
    End Sub

    ''' <summary>
    ''' Only stores values; nothing reloads here, so calling it after the form has loaded has no
    ''' visible effect.
    ''' </summary>
    Public Sub CargarDatos(cod As String, contrato As Long, Optional con As String = "cn")
        CColegiadoOficial = cod
        L_ncontrato = contrato
        conexion = con
    End Sub

    ''' <summary>
    ''' These three TextChanged handlers keep the buttons in step with the fields. They also fire
    ''' when CargarRenuncia sets the text from code.
    ''' </summary>
    Private Sub editCell(sender As Object, e As EventArgs) Handles txtObserv.TextChanged
        HabilitarControles()
    End Sub

    Private Sub editCell2(sender As Object, e As EventArgs) Handles avisoFecha.TextChanged
        HabilitarControles()
    End Sub

    Private Sub editCell3(sender As Object, e As EventArgs) Handles txtPorcentaje.TextChanged
        HabilitarControles()
    End Sub
    Private Sub AddObservacion(desc As String)
        Try
            Dim tipo = "RENUNCIA"
            ' Notes are stored as "RENUNCIA"; CargarObservaciones lists them with the contract's
            ' "RENUNCIADO" rows.
            Dim sqlObserv = "insert into CONTRATO_MOVIMIENTOS ([mov_nContrato],[mov_denominacion],[mov_descripcion]) VALUES ('" & L_ncontrato & "','" & tipo & "','" & Replace(desc, "'", "''") & "')"
            ' LanzarSQL results of zero or more count as success and refresh the note list.
            ' Exceptions are only logged through AlmacenarERROR, with no message box.
            Dim ok = LanzarSQL(sqlObserv, conexion)
            If ok >= 0 Then
                CargarObservaciones()
            Else
                MsgBox("No se ha añadido correctamente la observación", MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-xx", ex.Message, "fRenuncias - Añadir Observacion", False)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the contract row joined with the member, fills the date and percentage fields, and
    ''' builds the summary label. It also resets PrimeraVez, HayFecha and the delete button from
    ''' whether a date is stored.
    ''' </summary>
    Public Sub CargarRenuncia()
        Try
            Dim PorcentajeD As Double = 0
            Dim NomColegiado As String = ""
            Dim porcentaje As String = ""
            Dim porcentaje2 As String = ""
            Dim seguroR As String = ""
            Dim Infopor As String = ""

            ' Both tables are filtered on the same member id plus the contract. If several rows
            ' come back, the last one sets the fields. If none come back, the flags keep their
            ' previous values and the percentage shows 0.
            Dim SQL = "SELECT  Porcentage, [CC_musaatPlus], ccfecharenuncia0, CONTRATOSCOLEGIADOS.FechaCreacion, Nombre, musaatPlus FROM CONTRATOSCOLEGIADOS, COLEGIADOS WHERE CCCOLEGIADO=" & CColegiado & " AND  CCOLEGIADO=" & CColegiado & " AND CNContrato=" & L_ncontrato & ""
            Dim da As New SqlDataAdapter()
            Dim ds = New DataSet()
            Dim cmd As New SqlCommand()
            ' For any other connection name the command has no connection, so ExecuteReader throws
            ' and the catch below logs it.
            If conexion = "cn" Then
                cmd.Connection = cn

            ElseIf conexion = "cnColegio" Then
                cmd.Connection = cnColegio
            End If


            cmd.CommandText = SQL
            Dim dt As DataTable = New DataTable

            dt.TableName = "TablaLectura"

            dt.Load(cmd.ExecuteReader())

            Dim separador = ", "
            ' The lead-in phrase goes in front of the first part that appears, which is the
            ' creation date when one is present. Afterwards porcentajeInfo shrinks to the bare
            ' separator, so with a date and an insurance the label reads ", el Colegiado se agregó
            ' al contrato el día dd/MM/yyyy, con el seguro X".
            Dim porcentajeInfo As String = separador + "el Colegiado se agregó al contrato "
            For Each row As DataRow In dt.Rows
                If Not IsDBNull(row("musaatPlus")) Then
                    If (row("musaatPlus") <> "") Then
                        seguroR = " el seguro actual es " & row("musaatPlus")
                    Else
                        seguroR = " no tiene seguro actualmente"
                    End If
                Else
                    seguroR = " no tiene seguro actualmente"
                End If

                If Not IsDBNull(row("FechaCreacion")) Then
                    Dim FechaE As Date = row("FechaCreacion")
                    porcentaje = porcentajeInfo + "el día " & FechaE.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.CreateSpecificCulture("es-ES"))
                    porcentajeInfo = separador
                End If
                If Not IsDBNull(row("CC_musaatPlus")) Then
                    If row("CC_musaatPlus") <> "" Then
                        porcentaje2 = porcentajeInfo + "con el seguro " & row("CC_musaatPlus")
                    End If
                End If

                ' A stored date is shown in the field and enables deletion. With no date the form
                ' is in first-time mode.
                If Not IsDBNull(row("ccFechaRenuncia0")) Then
                    avisoFecha.Text = row("ccFechaRenuncia0")
                    Infopor = separador + "está en situación de renuncia desde " & row("ccFechaRenuncia0")
                    CmdBorrar.Enabled = True
                    HayFecha = True
                    PrimeraVez = False
                Else
                    avisoFecha.Text = ""
                    CmdBorrar.Enabled = False
                    HayFecha = False
                    PrimeraVez = True
                End If
                If Not IsDBNull(row("Porcentage")) Then
                    PorcentajeD = row("Porcentage")
                End If
                If Not IsDBNull(row("Nombre")) Then
                    NomColegiado = row("Nombre")
                End If
            Next

            ' This caption is overwritten by HabilitarControles below unless the connection is
            ' "cnColegio", and in that mode the button is hidden.
            If Not PrimeraVez Then
                btn_guardar.Text = "modificar fecha"

            End If
            ' The pattern forces two integer digits, so 5.5 shows as 05,50 under a comma-decimal
            ' culture.
            txtPorcentaje.Text = PorcentajeD.ToString("##,##00.00")

            lblseguro.Text = "Colegiado(" + CColegiadoOficial + ") - " + NomColegiado + ":" + seguroR + porcentaje + porcentaje2 + Infopor
            ' Resets the note field to its default prefix on each load, so a saved note's text is
            ' not kept.
            txtObserv.Text = "Renuncia del Colegiado " & CColegiadoOficial + " "

            HabilitarControles()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-xx", ex.Message, "fRenuncias - CargarRenuncia", False)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the note list from scratch, newest first, one "fecha - descripción" line per
    ''' movement.
    ''' </summary>
    Public Sub CargarObservaciones()
        txtObservaciones.Text = ""

        Dim descrip As String
        Dim fi As Date
        Dim fe As String

        Dim SQL = "SELECT [mov_fecha],[mov_denominacion],[mov_descripcion] from CONTRATO_MOVIMIENTOS where mov_denominacion IN ('RENUNCIA','RENUNCIADO') and  mov_nContrato=" & L_ncontrato & " ORDER BY mov_fecha DESC"

        Try
            Dim cmd As New SqlCommand()
            If conexion = "cn" Then
                cmd.Connection = cn
            ElseIf conexion = "cnColegio" Then
                cmd.Connection = cnColegio
            End If
            cmd.CommandText = SQL
            Dim dt As DataTable = New DataTable

            dt.TableName = "TablaLectura"

            dt.Load(cmd.ExecuteReader())
            For Each row As DataRow In dt.Rows
                If Not IsDBNull(row("mov_fecha")) Then
                    fi = row("mov_fecha")
                    fe = fi.ToString("dd/MM/yyyy HH:mm:ss", System.Globalization.CultureInfo.CreateSpecificCulture("es-ES"))
                    ' This runs after CargarRenuncia on load; HabilitarControles after the loop
                    ' recomputes SoloPorcentaje from the current fields.
                    SoloPorcentaje = False
                Else
                    SoloPorcentaje = True
                    fe = ""
                End If
                If Not IsDBNull(row("mov_descripcion")) Then
                    descrip = row("mov_descripcion")
                Else
                    descrip = ""
                End If
                ' Rows without a date still produce a line that starts with " - ".
                txtObservaciones.Text = txtObservaciones.Text & fe & " - " & descrip & vbNewLine


            Next
            HabilitarControles()


        Catch ex As Exception
            AlmacenarERROR("Incidencia-xx", ex.Message, "fRenuncias - CargarObservaciones", False)
        End Try

    End Sub

    ''' <summary>
    ''' Saving is enabled only when the percentage text is non-empty. A full save needs both the
    ''' date and the note filled; otherwise SoloPorcentaje makes save update the percentage alone.
    ''' </summary>
    Public Sub HabilitarControles()
        If conexion <> "cnColegio" Then
            If PrimeraVez Then
                btn_guardar.Text = "guardar"

            Else
                btn_guardar.Text = "modificar"
            End If

            If txtPorcentaje.Text <> "" Then
                btn_guardar.Enabled = True

                ' Example: with the date empty and the note "x", SoloPorcentaje becomes True and
                ' save writes only the percentage.
                If avisoFecha.Text <> "" And txtObserv.Text <> "" Then
                    SoloPorcentaje = False
                Else
                    SoloPorcentaje = True
                End If
            Else
                btn_guardar.Enabled = False

            End If
            If HayFecha Then
                CmdBorrar.Enabled = True
            Else
                CmdBorrar.Enabled = False
            End If

        Else
            avisoFecha.ReadOnly = True
            txtPorcentaje.ReadOnly = True
            txtObserv.ReadOnly = True

            btn_guardar.Visible = False
            CmdBorrar.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same logic as the editable branch of HabilitarControles, but it never applies the read-only
    ''' "cnColegio" mode.
    ''' </summary>
    Public Sub HabilitarControles_borrar()

        If PrimeraVez Then
            btn_guardar.Text = "guardar"

        Else
            btn_guardar.Text = "modificar"
        End If

        If txtPorcentaje.Text <> "" Then
            btn_guardar.Enabled = True

            If avisoFecha.Text <> "" And txtObserv.Text <> "" Then
                SoloPorcentaje = False
            Else
                SoloPorcentaje = True
            End If
        Else
            btn_guardar.Enabled = False

        End If
        If HayFecha Then
            CmdBorrar.Enabled = True
        Else
            CmdBorrar.Enabled = False
        End If
    End Sub

    Private Sub btn_guardar_Click(sender As Object, e As EventArgs) Handles btn_guardar.Click
        Try
            Dim porcentajeFormat As String = ""
            Dim porcentaje As String = ""
            ' IsNumeric checks the raw text under the current culture before the dot-to-comma
            ' rewrite below.
            If IsNumeric(txtPorcentaje.Text) Then
                porcentajeFormat = txtPorcentaje.Text
                ' Dots become commas before CDbl, so the parse relies on a comma-decimal culture.
                ' For example, "12.5" becomes "12,5", parses to 12.5, formats as "12,50" and is
                ' stored as "12.50".
                porcentajeFormat = porcentajeFormat.Replace(".", ",")

                Dim dnumerico = CDbl(porcentajeFormat)
                porcentajeFormat = dnumerico.ToString("##,##00.00")
                Dim porcentajeGuardar = porcentajeFormat.Replace(",", ".")

                ' This path writes no note; it only reloads the record.
                If SoloPorcentaje Then
                    porcentaje = "UPDATE CONTRATOSCOLEGIADOS SET Porcentage='" & porcentajeGuardar & "' WHERE CCCOLEGIADO=" & CColegiado & " AND CNContrato=" & L_ncontrato & ""

                    Dim ok = LanzarSQL(porcentaje, conexion)
                    If ok >= 0 Then
                        If PrimeraVez Then
                            PrimeraVez = False
                            CargarRenuncia()
                        Else

                            CargarRenuncia()
                        End If


                    Else
                        If PrimeraVez Then
                            MsgBox("NO se ha guardado el porcentaje", MsgBoxStyle.Exclamation)
                        Else
                            MsgBox("NO se ha actualizado el porcentaje", MsgBoxStyle.Exclamation)
                        End If

                    End If
                Else
                    ' The date must pass IsDate. It goes into the SQL through Date's default
                    ' string conversion, while the note text uses the es-ES dd/MM/yyyy form.
                    If (IsDate(avisoFecha.Text)) Then
                        Dim fechaNueva As Date = CDate(avisoFecha.Text)
                        Dim fechaAviso = fechaNueva.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.CreateSpecificCulture("es-ES"))
                        porcentaje = "UPDATE CONTRATOSCOLEGIADOS SET ccFechaRenuncia0='" & fechaNueva & "', Porcentage='" & porcentajeGuardar & "' WHERE CCCOLEGIADO=" & CColegiado & " AND CNContrato=" & L_ncontrato & ""
                        Dim ok = LanzarSQL(porcentaje, conexion)
                        If ok >= 0 Then
                            ' Both branches add the same note and reload; the only difference is
                            ' that the first-time branch clears PrimeraVez first.
                            If PrimeraVez Then
                                PrimeraVez = False

                                ' The note records the formatted date, the typed note and the
                                ' percentage exactly as typed.
                                AddObservacion("Fecha de Renuncia " & fechaAviso & ": " & txtObserv.Text + " - porcentaje de renuncia: " & txtPorcentaje.Text + "%")
                                CargarRenuncia()
                            Else
                                AddObservacion("Fecha de Renuncia " & fechaAviso & ": " & txtObserv.Text + " - porcentaje de renuncia: " & txtPorcentaje.Text + "%")
                                CargarRenuncia()

                            End If


                        Else
                            If PrimeraVez Then
                                MsgBox("NO se han guardado los datos", MsgBoxStyle.Exclamation)
                            Else
                                MsgBox("NO se ha actualizado los datos", MsgBoxStyle.Exclamation)
                            End If

                        End If
                    Else
                        MsgBox("NO es una Fecha válida", MsgBoxStyle.Exclamation)
                    End If

                End If

            Else
                MsgBox("NO es un porcentaje válido", MsgBoxStyle.Exclamation)

            End If

        Catch ex As Exception
            AlmacenarERROR("Incidencia-xx", ex.Message, "fRenuncias - GuardarFechaRenuncia", False)
        End Try
    End Sub

    ''' <summary>
    ''' Nulls the stored date, then logs a note only if the update succeeded. Either way
    ''' CargarRenuncia reloads the row, and the reload resets PrimeraVez from the stored date
    ''' regardless of the value assigned here.
    ''' </summary>
    Private Sub CmdBorrar_Click(sender As Object, e As EventArgs) Handles CmdBorrar.Click
        Dim SQL = "UPDATE CONTRATOSCOLEGIADOS SET ccFechaRenuncia0=NULL WHERE CCCOLEGIADO=" & CColegiado & " AND CNContrato=" & L_ncontrato & ""
        Dim info = "Se elimino la Fecha de renuncia para el Colegiado(" & CColegiadoOficial & ")"
        Dim ok = LanzarSQL(SQL, conexion)
        If ok >= 0 Then
            AddObservacion(info)
            PrimeraVez = True
            CargarRenuncia()
        Else
            MsgBox("NO se ha eliminado la Fecha de Renuncia", MsgBoxStyle.Exclamation)
            PrimeraVez = False
            CargarRenuncia()

        End If

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Closes the form; nothing unsaved is checked first.
        Me.Close()
    End Sub
End Class

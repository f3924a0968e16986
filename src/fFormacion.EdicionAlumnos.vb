' Saves edits made in a course's students grid directly to the form_Inscripciones table. It also
' handles the speaker list, the course document folders and several small form controls. Each
' edited student cell reloads that student's registration row for the course, changes only the
' fields tied to the edited column, and writes the row back at once through an adapter with
' builder-made commands. Removing admission or minimum attendance also clears the dependent
' certificate and diploma flags, both in the table and in the grid. The numeric text boxes set the
' shared L_Modificacion flag and enable the save button, while the menu and button handlers
' delegate to the form's other methods.
Partial Public Class fFormacion
    Inherits Form

   ''' <summary>
   ''' Runs once for each committed cell edit. The edited column is identified by its header text,
   ''' so renaming a header in the designer stops that column from being saved. Each branch opens
   ''' its own adapter and writes immediately, so no edit is batched with another.
   ''' </summary>
   Private Sub gridAlumnos_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles GridAlumnos.CellEndEdit


        ' ncolegiado holds whichever id identifies the student, taken from idcolegiado or
        ' idcliente, and is the @id parameter of every query below.
        Dim dato, ncolegiado
        Dim L_asistenciaMin, L_certificado, L_colegiado, L_admitido, L_pagado, L_diploma As Boolean
        Dim nombrecolumna As String
        Dim nfila As Integer
        Dim Codcurso

        nombrecolumna = GridAlumnos.Columns(e.ColumnIndex).HeaderText  'Nombre de la columna en la que se ha editado

        nfila = GridAlumnos.CurrentRow.Index
        ' ccolegiado decides both which grid id column is read and which table column (Iccolegiado
        ' or Iccliente) the query filters on.
        L_colegiado = GridAlumnos.Rows.Item(nfila).Cells("ccolegiado").Value
        Codcurso = GridAlumnos.Rows.Item(nfila).Cells("codcurso").Value 'Codcurso

        ' Flags start False so that a DBNull check box is stored as False; for example, an empty
        ' Pagado cell writes pagado = False.
        L_admitido = False
        L_Pagado = False
        L_asistenciaMin = False
        L_certificado = False
        L_diploma = False


        If L_colegiado = True Then
            ncolegiado = GridAlumnos.Rows.Item(nfila).Cells("idcolegiado").Value 'id del colegiado
        Else
            ncolegiado = GridAlumnos.Rows.Item(nfila).Cells("idcliente").Value 'id del cliente
        End If

        ' Admission acts only on a change against the stored confirmado value. Ticking admits when
        ' the table says not confirmed, and unticking removes admission when it says confirmed.
        ' Any other combination changes nothing in the row.
        If nombrecolumna.Equals("Admitido") = True Then
            Try
                If IsDBNull(GridAlumnos.Rows.Item(nfila).Cells("admitido").Value) = False Then
                    L_admitido = GridAlumnos.Rows.Item(nfila).Cells("admitido").Value 'Admitido
                End If

                Dim dsAlus As New DataSet
                Dim consulta As String

                If L_colegiado = True Then
                    ' A registration is identified by student id plus course code, and both values
                    ' are passed as parameters.
                    consulta = "select * from form_Inscripciones where Iccolegiado = @id and [COD CURSO] = @codcurso"
                Else
                    consulta = "select * from form_Inscripciones where Iccliente = @id and [COD CURSO] = @codcurso"
                End If

                Dim AdapterAlus As New SqlClient.SqlDataAdapter(consulta, cn)
                AdapterAlus.SelectCommand.Parameters.AddWithValue("@id", ncolegiado)
                AdapterAlus.SelectCommand.Parameters.AddWithValue("@codcurso", Codcurso)
                AdapterAlus.Fill(dsAlus, "ACTUALIZOINSCRIPCION")
                ' SqlCommandBuilder derives the UPDATE from the select * result, so the table must
                ' expose a primary key or unique column for GetUpdateCommand to succeed. The
                ' INSERT command is built, but this handler only changes an existing row.
                Dim cmba1 As New SqlClient.SqlCommandBuilder(AdapterAlus)
                AdapterAlus.InsertCommand = cmba1.GetInsertCommand
                AdapterAlus.UpdateCommand = cmba1.GetUpdateCommand

                Dim drAlus As DataRow
                ' Only the first matching registration is edited. If the query returns none,
                ' Rows(0) throws and the Catch reports that the registration was not saved.
                drAlus = dsAlus.Tables("ACTUALIZOINSCRIPCION").Rows(0)

                If L_admitido = True And drAlus.Item("confirmado") = False Then
                    ' AdmitirAlumno decides whether the student can take a place. When it returns
                    ' True, admission also marks minimum attendance in both the row and the grid.
                    If AdmitirAlumno() Then
                        drAlus.Item("confirmado") = True
                        drAlus.Item("asistenciaMin") = True 'en la tabla
                        GridAlumnos.Rows.Item(nfila).Cells("asistenciaMin").Value = True 'en el dataGridAlumno

                    Else
                        ' When the course is full, the grid check box is reverted and Exit Sub
                        ' leaves before Update, so nothing is written for this edit.
                        GridAlumnos.Rows.Item(nfila).Cells("admitido").Value = False
                        MsgBox("Curso completo")
                        Exit Sub
                    End If
                ElseIf L_admitido = False And drAlus.Item("confirmado") = True Then
                    ' Removing admission cascades. For example, a confirmed student with
                    ' certificate and diploma ticked ends with confirmado, asistenciaMin,
                    ' ¿CERTIFICAR? and DIPLOMA all False, and the grid shows the same.
                    NoAdmitirAlumno()
                    drAlus.Item("confirmado") = False
                    drAlus.Item("asistenciaMin") = False
                    drAlus.Item("¿CERTIFICAR?") = False
                    drAlus.Item("DIPLOMA") = False
                    GridAlumnos.Rows.Item(nfila).Cells("asistenciaMin").Value = False
                    GridAlumnos.Rows.Item(nfila).Cells("certificado").Value = False
                    GridAlumnos.Rows.Item(nfila).Cells("diploma").Value = False
                End If

                ' If no branch above touched the row, its state stays unchanged and the adapter
                ' sends no command.
                AdapterAlus.Update(dsAlus, "ACTUALIZOINSCRIPCION")
            Catch ex As Exception
                ' The third argument to AlmacenarERROR names the branch, so the logged incident
                ' shows which column failed.
                MsgBox("Error al guardar la Inscripción")
                AlmacenarERROR("Incidencia-bc1", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ex.Message, "gridAlumnos_CellEndEdit Admitido", False)
            End Try
        End If


        ' The payment method is copied as entered. An empty (DBNull) cell is stored as an empty
        ' string rather than NULL.
        If nombrecolumna.Equals("Forma Pago") = True Then
            Try
                Dim L_formapago As Object = GridAlumnos.Rows.Item(nfila).Cells("formaPago").Value ' Forma de Pago
               
                Dim dsAlus As New DataSet
                Dim consulta As String

                If L_colegiado = True Then
                    consulta = "select * from form_Inscripciones where Iccolegiado = @id and [COD CURSO] = @codcurso"
                Else
                    consulta = "select * from form_Inscripciones where Iccliente = @id and [COD CURSO] = @codcurso"
                End If

                Dim AdapterAlus As New SqlClient.SqlDataAdapter(consulta, cn)
                AdapterAlus.SelectCommand.Parameters.AddWithValue("@id", ncolegiado)
                AdapterAlus.SelectCommand.Parameters.AddWithValue("@codcurso", Codcurso)
                AdapterAlus.Fill(dsAlus, "ACTUALIZOINSCRIPCION")
                Dim cmba1 As New SqlClient.SqlCommandBuilder(AdapterAlus)
                AdapterAlus.InsertCommand = cmba1.GetInsertCommand
                AdapterAlus.UpdateCommand = cmba1.GetUpdateCommand

                Dim drAlus As DataRow
                drAlus = dsAlus.Tables("ACTUALIZOINSCRIPCION").Rows(0)

                If IsDBNull(GridAlumnos.Rows.Item(nfila).Cells("formaPago").Value) = False Then
                    drAlus.Item("FORMA DE PAGO") = GridAlumnos.Rows.Item(nfila).Cells("formaPago").Value
                Else
                    drAlus.Item("FORMA DE PAGO") = ""
                End If

                AdapterAlus.Update(dsAlus, "ACTUALIZOINSCRIPCION")

            Catch ex As Exception
                MsgBox("Error al guardar la Inscripción")
                AlmacenarERROR("Incidencia-bc1", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ex.Message, "gridAlumnos_CellEndEdit Forma Pago", False)
            End Try
        End If


        ' Pagado only mirrors the check box and does not affect admission, attendance or
        ' certificates.
        If nombrecolumna.Equals("Pagado") = True Then
            Try

                If IsDBNull(GridAlumnos.Rows.Item(nfila).Cells("pagado").Value) = False Then

                    L_pagado = GridAlumnos.Rows.Item(nfila).Cells("pagado").Value 'Pagado
                End If


                Dim dsAlus As New DataSet
                Dim consulta As String

                If L_colegiado = True Then
                    consulta = "select * from form_Inscripciones where Iccolegiado = @id and [COD CURSO] = @codcurso"
                Else
                    consulta = "select * from form_Inscripciones where Iccliente = @id and [COD CURSO] = @codcurso"
                End If

                Dim AdapterAlus As New SqlClient.SqlDataAdapter(consulta, cn)
                AdapterAlus.SelectCommand.Parameters.AddWithValue("@id", ncolegiado)
                AdapterAlus.SelectCommand.Parameters.AddWithValue("@codcurso", Codcurso)
                AdapterAlus.Fill(dsAlus, "ACTUALIZOINSCRIPCION")
                Dim cmba1 As New SqlClient.SqlCommandBuilder(AdapterAlus)
                AdapterAlus.InsertCommand = cmba1.GetInsertCommand
                AdapterAlus.UpdateCommand = cmba1.GetUpdateCommand

                Dim drAlus As DataRow
                drAlus = dsAlus.Tables("ACTUALIZOINSCRIPCION").Rows(0)

                If L_pagado = True Then
                    drAlus.Item("pagado") = True 'en la tabla
                Else
                    drAlus.Item("pagado") = False
                End If

                AdapterAlus.Update(dsAlus, "ACTUALIZOINSCRIPCION")
            Catch ex As Exception
                MsgBox("Error al guardar la Inscripción")
                AlmacenarERROR("Incidencia-bc1", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ex.Message, "gridAlumnos_CellEndEdit Pagado", False)
            End Try
        End If


        ' Minimum attendance gates the certificate and diploma. Unticking it clears both in the
        ' row and in the grid, while ticking it sets only asistenciaMin.
        If nombrecolumna.Equals("Asistencia Mínima") = True Then
            Try
                If Not IsDBNull(GridAlumnos.Rows.Item(nfila).Cells("asistenciaMin").Value) Then

                    L_asistenciaMin = GridAlumnos.Rows.Item(nfila).Cells("asistenciaMin").Value 'Asistencia Mínima

                End If

                Dim dsAlus As New DataSet
                Dim consulta As String
                If L_colegiado = True Then
                    consulta = "select * from form_Inscripciones where Iccolegiado = @id and [COD CURSO] = @codcurso"
                Else
                    consulta = "select * from form_Inscripciones where Iccliente = @id and [COD CURSO] = @codcurso"
                End If

                Dim AdapterAlus As New SqlClient.SqlDataAdapter(consulta, cn)
                AdapterAlus.SelectCommand.Parameters.AddWithValue("@id", ncolegiado)
                AdapterAlus.SelectCommand.Parameters.AddWithValue("@codcurso", Codcurso)
                AdapterAlus.Fill(dsAlus, "ACTUALIZOINSCRIPCION")
                Dim cmba1 As New SqlClient.SqlCommandBuilder(AdapterAlus)
                AdapterAlus.InsertCommand = cmba1.GetInsertCommand
                AdapterAlus.UpdateCommand = cmba1.GetUpdateCommand

                Dim drAlus As DataRow
                drAlus = dsAlus.Tables("ACTUALIZOINSCRIPCION").Rows(0)

                If L_asistenciaMin = True Then
                    drAlus.Item("asistenciaMin") = True 'en la tabla
                Else

                    drAlus.Item("asistenciaMin") = False
                    drAlus.Item("¿CERTIFICAR?") = False
                    drAlus.Item("DIPLOMA") = False
                    ' Setting grid values in code does not end an edit, so these changes do not
                    ' pass through the Certificado or Diploma branches and are saved only through
                    ' the row changes above.
                    GridAlumnos.Rows.Item(nfila).Cells("certificado").Value = False
                    GridAlumnos.Rows.Item(nfila).Cells("diploma").Value = False

                End If

                AdapterAlus.Update(dsAlus, "ACTUALIZOINSCRIPCION")
            Catch ex As Exception
                MsgBox("Error al guardar la Inscripción")
                AlmacenarERROR("Incidencia-bc1", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ex.Message, "gridAlumnos_CellEndEdit asistenciaMin", False)
            End Try
        End If

        ' The certificate flag is stored exactly as ticked; this branch does not check admission
        ' or attendance first.
        If nombrecolumna.Equals("Certificado") = True Then
            Try
                If IsDBNull(GridAlumnos.Rows.Item(nfila).Cells("certificado").Value) = False Then
                    L_certificado = GridAlumnos.Rows.Item(nfila).Cells("certificado").Value 'Certificado
                End If

                Dim dsAlus As New DataSet
                Dim consulta As String
                If L_colegiado = True Then
                    consulta = "select * from form_Inscripciones where Iccolegiado = @id and [COD CURSO] = @codcurso"
                Else
                    consulta = "select * from form_Inscripciones where Iccliente = @id and [COD CURSO] = @codcurso"
                End If

                Dim AdapterAlus As New SqlClient.SqlDataAdapter(consulta, cn)
                AdapterAlus.SelectCommand.Parameters.AddWithValue("@id", ncolegiado)
                AdapterAlus.SelectCommand.Parameters.AddWithValue("@codcurso", Codcurso)
                AdapterAlus.Fill(dsAlus, "ACTUALIZOINSCRIPCION")
                Dim cmba1 As New SqlClient.SqlCommandBuilder(AdapterAlus)
                AdapterAlus.InsertCommand = cmba1.GetInsertCommand
                AdapterAlus.UpdateCommand = cmba1.GetUpdateCommand

                Dim drAlus As DataRow
                drAlus = dsAlus.Tables("ACTUALIZOINSCRIPCION").Rows(0)

                If L_certificado = True Then
                    drAlus.Item("¿CERTIFICAR?") = True 'en la tabla
                Else

                    drAlus.Item("¿CERTIFICAR?") = False

                End If

                AdapterAlus.Update(dsAlus, "ACTUALIZOINSCRIPCION")
            Catch ex As Exception
                MsgBox("Error al guardar la Inscripción")
                AlmacenarERROR("Incidencia-bc1", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ex.Message, "gridAlumnos_CellEndEdit certificado", False)
            End Try
        End If

        If nombrecolumna.Equals("Diploma") = True Then
            Try
                If IsDBNull(GridAlumnos.Rows.Item(nfila).Cells("diploma").Value) = False Then
                    L_diploma = GridAlumnos.Rows.Item(nfila).Cells("diploma").Value
                End If

                Dim dsAlus As New DataSet
                Dim consulta As String
                If L_colegiado = True Then
                    consulta = "select * from form_Inscripciones where Iccolegiado = @id and [COD CURSO] = @codcurso"
                Else
                    consulta = "select * from form_Inscripciones where Iccliente = @id and [COD CURSO] = @codcurso"
                End If

                Dim AdapterAlus As New SqlClient.SqlDataAdapter(consulta, cn)
                AdapterAlus.SelectCommand.Parameters.AddWithValue("@id", ncolegiado)
                AdapterAlus.SelectCommand.Parameters.AddWithValue("@codcurso", Codcurso)
                AdapterAlus.Fill(dsAlus, "ACTUALIZOINSCRIPCION")
                Dim cmba1 As New SqlClient.SqlCommandBuilder(AdapterAlus)
                AdapterAlus.InsertCommand = cmba1.GetInsertCommand
                AdapterAlus.UpdateCommand = cmba1.GetUpdateCommand

                Dim drAlus As DataRow
                drAlus = dsAlus.Tables("ACTUALIZOINSCRIPCION").Rows(0)

                If L_diploma = True Then
                    drAlus.Item("diploma") = True 'en la tabla
                Else
                    drAlus.Item("diploma") = False
                End If

                AdapterAlus.Update(dsAlus, "ACTUALIZOINSCRIPCION")
            Catch ex As Exception
                MsgBox("Error al guardar la Inscripción")
                AlmacenarERROR("Incidencia-bc1", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ex.Message, "gridAlumnos_CellEndEdit diploma", False)
            End Try
        End If


        ' A numeric grade is stored as entered. Anything IsNumeric rejects, such as an empty cell
        ' or text like NP, is stored as 0.
        If nombrecolumna.Equals("Calificación") = True Then
            Try
                dato = GridAlumnos.Rows.Item(nfila).Cells("calificacion").Value 'Calificación

                Dim dsAlus As New DataSet
                Dim consulta As String
                If L_colegiado = True Then
                    consulta = "select * from form_Inscripciones where Iccolegiado = @id and [COD CURSO] = @codcurso"
                Else
                    consulta = "select * from form_Inscripciones where Iccliente = @id and [COD CURSO] = @codcurso"
                End If

                Dim AdapterAlus As New SqlClient.SqlDataAdapter(consulta, cn)
                AdapterAlus.SelectCommand.Parameters.AddWithValue("@id", ncolegiado)
                AdapterAlus.SelectCommand.Parameters.AddWithValue("@codcurso", Codcurso)
                AdapterAlus.Fill(dsAlus, "ACTUALIZOINSCRIPCION")
                Dim cmba1 As New SqlClient.SqlCommandBuilder(AdapterAlus)
                AdapterAlus.InsertCommand = cmba1.GetInsertCommand
                AdapterAlus.UpdateCommand = cmba1.GetUpdateCommand

                Dim drAlus As DataRow
                drAlus = dsAlus.Tables("ACTUALIZOINSCRIPCION").Rows(0)

                If IsNumeric(GridAlumnos.Rows.Item(nfila).Cells("calificacion").Value) = True Then
                    drAlus.Item("calificacion") = GridAlumnos.Rows.Item(nfila).Cells("calificacion").Value
                Else
                    drAlus.Item("calificacion") = 0
                End If
                AdapterAlus.Update(dsAlus, "ACTUALIZOINSCRIPCION")
            Catch ex As Exception
                MsgBox("Error al guardar la Inscripción")
                AlmacenarERROR("Incidencia-bc1", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ex.Message, "gridAlumnos_CellEndEdit Forma Pago", False)
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Nothing is added here. The search dialog receives QuienMeLlamo and a reference to this form,
    ''' and ShowDialog blocks until it closes.
    ''' </summary>
    Private Sub cmdAnadirPonente_Click(sender As Object, e As EventArgs) Handles cmdAnadirPonente.Click
        Try
            Dim ffbusqueda As New fbusquedacli
            ffbusqueda.QuienMeLlamo = "fFormacion"
            ffbusqueda.FormFormacion = Me
            ffbusqueda.ShowDialog()
        Catch ex As Exception

            AlmacenarERROR("Incidencia-106", ex.Message, "fFormacion - cmdAnadirPonente", False)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the speaker from the row of the first selected cell, by column position: 0 is the id,
    ''' and 1 and 2 are the texts shown in the confirmation. Reordering the grid columns therefore
    ''' changes what gets deleted.
    ''' </summary>
    Private Sub cmdQuitarPonente_Click(sender As Object, e As EventArgs) Handles cmdQuitarPonente.Click
        Dim apellidos_nombre As String
        Dim dni As String
        Dim ncliente As Long
        dni = GridPonentes.Rows.Item(GridPonentes.SelectedCells(0).RowIndex).Cells(2).Value
        apellidos_nombre = GridPonentes.Rows.Item(GridPonentes.SelectedCells(0).RowIndex).Cells(1).Value
        ncliente = GridPonentes.Rows.Item(GridPonentes.SelectedCells(0).RowIndex).Cells(0).Value 'Identificador del colegiado

        Dim sentencia As String = "Delete from form_Ponentes where CPonente = @cponente"
        ' MsgBox returns 1 (MsgBoxResult.Ok) only when OK is pressed, so Cancel skips the delete.
        If 1 = MsgBox("¿Desea eliminar del contrato al colegiado " & apellidos_nombre & " " & dni & "?", MsgBoxStyle.OkCancel) Then
            Try
                Dim cm = New SqlClient.SqlCommand
                cm.Connection = cn
                cm.CommandText = sentencia
                cm.Parameters.AddWithValue("@cponente", ncliente)
                ' ExecuteNonQuery needs cn already open. Afterwards the grid is reloaded from
                ' CLIENTES joined to form_Ponentes for the current course L_ncurso, so the removed
                ' speaker disappears.
                cm.ExecuteNonQuery()
                CargarGridPonentes("select CPonente, DNI, Nombre, Localidad, Direccion, CP, Provincia from CLIENTES, form_Ponentes where CPonente = CCliente and CCurso = " & L_ncurso)
            Catch ex As Exception
                AlmacenarERROR("Incidencia-108", sentencia + ex.Message, "fformacion - cmdQuitarPonente_Click", False)
                MsgBox("Incidencia, no se pudo eliminar el ponente")
            End Try

        End If
    End Sub

    ''' <summary>
    ''' The video-conference session is enabled only for the exact texts ON-LINE or PRESENCIAL Y
    ''' ON-LINE. Any other modality, including an empty one, disables it.
    ''' </summary>
    Private Sub Modalidad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Modalidad.SelectedIndexChanged

        If Modalidad.Text = "ON-LINE" Or Modalidad.Text = "PRESENCIAL Y ON-LINE" Then
            SesionVideoconf.Enabled = True
        Else
            SesionVideoconf.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The history button and a double click on the history grid both open the same movements view.
    ''' </summary>
    Private Sub cmdHistorico_Click(sender As Object, e As EventArgs) Handles cmdHistorico.Click
        AbrirMovimientos()
    End Sub

    Private Sub GridHistorico_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridHistorico.CellDoubleClick
        AbrirMovimientos()
    End Sub

    Private Sub cmdEconomico_Click(sender As Object, e As EventArgs) Handles cmdEconomico.Click
        Abrir_Excel()
    End Sub

    Private Sub GuardarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GuardarToolStripMenuItem.Click
        Almacenar()
    End Sub

    Private Sub SalirToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles SalirToolStripMenuItem2.Click
        Salir()
    End Sub


    Private Sub EliminarCursoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles eliminarCurso.Click
        BorrarCurso()
    End Sub

    ''' <summary>
    ''' Builds the course document tree: DOC_CURSO\&lt;course number&gt; with five numbered
    ''' subfolders. Each folder is created only if missing, so repeated clicks leave existing
    ''' contents untouched.
    ''' </summary>
    Private Sub cmdFicheros_Click(sender As Object, e As EventArgs) Handles cmdFicheros.Click
        Dim linea As String
        Try


            ' The global path is concatenated directly with DOC_CURSO, so it must end with a
            ' backslash for the folders to land inside it.
            linea = G_PathContabilidad_ruta & "DOC_CURSO\" & Me.L_ncurso & ""
            If System.IO.Directory.Exists(linea) = False Then
                System.IO.Directory.CreateDirectory(linea)
            End If

            linea = G_PathContabilidad_ruta & "DOC_CURSO\" & Me.L_ncurso & "\01_FOLLETO"
            If System.IO.Directory.Exists(linea) = False Then
                System.IO.Directory.CreateDirectory(linea)
            End If

            linea = G_PathContabilidad_ruta & "DOC_CURSO\" & Me.L_ncurso & "\02_DOCUMENTACION"
            If System.IO.Directory.Exists(linea) = False Then
                System.IO.Directory.CreateDirectory(linea)
            End If

            linea = G_PathContabilidad_ruta & "DOC_CURSO\" & Me.L_ncurso & "\03_GRABACION"
            If System.IO.Directory.Exists(linea) = False Then
                System.IO.Directory.CreateDirectory(linea)
            End If

            linea = G_PathContabilidad_ruta & "DOC_CURSO\" & Me.L_ncurso & "\04_RESULTADO_ENCUESTAS"
            If System.IO.Directory.Exists(linea) = False Then
                System.IO.Directory.CreateDirectory(linea)
            End If

            linea = G_PathContabilidad_ruta & "DOC_CURSO\" & Me.L_ncurso & "\05_CERTIFICADOS"
            If System.IO.Directory.Exists(linea) = False Then
                System.IO.Directory.CreateDirectory(linea)
            End If


            ' fFicheros is used through its default instance. Its fields are filled before
            ' ShowDialog so the dialog opens on this course's folder, name and CSV code.
            fFicheros.ccodigoCSV.Text = "CSV: " & L_codCSV

            fFicheros.L_ncurso = L_ncurso
            If NombreCurso.Text <> "" Or NombreCurso.Text <> "NULL" Then
                fFicheros.L_nombrecurso = NombreCurso.Text
            End If

            ' L_ruta is the same course folder created above, without a trailing backslash.
            fFicheros.L_ruta = G_PathContabilidad_ruta & "DOC_CURSO\" & Me.L_ncurso
            fFicheros.FormFormacion = Me
            fFicheros.ShowDialog()
        Catch ex As Exception

            AlmacenarERROR("Incidencia-89", ex.Message, "SellarYCertificarToolStripMenuItem_Click", False)
        End Try
    End Sub

    ''' <summary>
    ''' Assigning 0 to an empty box raises TextChanged again; the second pass sees "0" and only
    ''' repeats the flag setting, so the box never stays empty. Any change marks the form as
    ''' modified and enables the save button.
    ''' </summary>
    Private Sub MaxAlumnos_TextChanged(sender As Object, e As EventArgs) Handles MaxAlumnos.TextChanged
        If MaxAlumnos.Text = "" Then MaxAlumnos.Text = 0
        L_Modificacion = True
        CmdGuardar.Enabled = True
    End Sub

    ''' <summary>
    ''' Follows the same pattern as MaxAlumnos: an empty box becomes 0, then the form is marked as
    ''' modified.
    ''' </summary>
    Private Sub MinAlumnos_TextChanged(sender As Object, e As EventArgs) Handles MinAlumnos.TextChanged

        If MinAlumnos.Text = "" Then MinAlumnos.Text = 0
        L_Modificacion = True
        CmdGuardar.Enabled = True
    End Sub


    ''' <summary>
    ''' The duration box follows the same rule: an empty box becomes 0 before the form is flagged as
    ''' modified.
    ''' </summary>
    Private Sub Duracion_TextChanged(sender As Object, e As EventArgs) Handles Duracion.TextChanged

        If Duracion.Text = "" Then Duracion.Text = 0
        L_Modificacion = True
        CmdGuardar.Enabled = True
    End Sub

End Class

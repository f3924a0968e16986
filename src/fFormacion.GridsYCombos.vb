' Partial form code that keeps one training course's data in step with the database. It loads the
' speaker, student and history grids, fills combo boxes, logs course movements, builds an economic
' Excel report, and deletes, resets or closes the course. The course key L_ncurso and the open
' connection cn are shared by all queries. Edits on the form set L_Modificacion and enable
' CmdGuardar, and Salir reads that flag to decide whether to offer a save before closing.
Partial Public Class fFormacion
    Inherits System.Windows.Forms.Form

    Public Sub NoAdmitirAlumno()
        Dim dsA As New DataSet
        Dim L_SQL As String
        ' Loads the course row so the adapter can write the recalculated student count back to it.
        L_SQL = "select * from form_Cursos where COD_CURSO = " & L_ncurso
        Dim daA As New SqlClient.SqlDataAdapter(L_SQL, cn)
        daA.Fill(dsA, "ACTUALIZOCURSO")
        Dim cbA As New SqlClient.SqlCommandBuilder(daA)
        daA.InsertCommand = cbA.GetUpdateCommand()
        Dim drA As DataRow
        drA = dsA.Tables("ACTUALIZOCURSO").Rows(0)
        ' Counts inscriptions that are confirmed or paid and subtracts one, so 12 matching rows
        ' store 11.
        drA("Nº ALUMNOS FINALES") = LanzarSQL_Long("select count([NUM INSCRIPCION]) from form_Inscripciones where (confirmado = 'True' or pagado = 'True') and [COD CURSO] = " & L_ncurso, "cn") - 1

        ' When the new count differs from numMaxAlumnos, the course is marked not full. Setting
        ' the checkbox also fires HuboModificacion_CheckBox, which flags the form as modified.
        If Not drA("Nº ALUMNOS FINALES").Equals(drA("numMaxAlumnos")) Then
            drA("completo") = False
            Completo.Checked = drA("completo")
        End If
        daA.Update(dsA, "ACTUALIZOCURSO")
        ' Setting this text fires numAlumnos_TextChanged, which re-checks Completo if the count
        ' now equals MaxAlumnos.
        NumAlumnos.Text = drA("Nº ALUMNOS FINALES")
    End Sub

    Public Sub Agregar_Movimiento_Curso(ByVal Denominacion As String, Optional ByVal Descripcion As String = "")

        Dim L_SQL, L_SQL_Cabecera, L_SQL_Denominacion, L_SQL_Descripcion As String
        ' The date and course number are written straight into the SQL, while denominacion and
        ' descripcion travel as parameters.
        L_SQL = "insert into form_Movimientos (mov_fecha, mov_ncurso, mov_denominacion, mov_descripcion) values ('" & variables.G_FechaServidor_S & "', " & L_ncurso
        L_SQL_Cabecera = ")"
        L_SQL_Denominacion = ", @denominacion"
        ' Suffix naming the current user, added to the caller's description.
        L_SQL_Descripcion = " -usr: " & G_Usuario_Nombre
        Try
            Dim CmdInsert As New SqlClient.SqlCommand
            CmdInsert.Connection = cn

            ' The description plus the user suffix is cut to 200 characters. A 195-character
            ' description followed by " -usr: X" loses the end of the suffix.
            L_SQL_Descripcion = Strings.Left(Descripcion & L_SQL_Descripcion, 200)
            CmdInsert.Parameters.AddWithValue("@denominacion", Denominacion)
            CmdInsert.Parameters.AddWithValue("@descripcion", L_SQL_Descripcion)
            ' After its value is bound, the variable is reused for the placeholder text, so the
            ' finished statement reads values ('date', course, @denominacion, @descripcion).
            L_SQL_Descripcion = ", @descripcion"

            CmdInsert.CommandText = L_SQL & L_SQL_Denominacion & L_SQL_Descripcion & L_SQL_Cabecera

            CmdInsert.ExecuteNonQuery()
        Catch ex As Exception
            ' Logs the assembled SQL text, which shows placeholders and not the bound values.
            AlmacenarERROR("Incidencia-104", ex.Message + " " + L_SQL + L_SQL_Denominacion + L_SQL_Descripcion + L_SQL_Cabecera, "Agregar_Movimiento_Curso", False)
        End Try
    End Sub

    Private Sub Abrir_Excel()

        ' Opens the report template from the reports path and fills cells of its "Hoja1" sheet.
        Dim L_Libro As New ClosedXML.Excel.XLWorkbook(G_PathReportsNET & "plant_economico.xlsx")
        Dim L_Hoja = L_Libro.Worksheets.Worksheet("Hoja1")

        'Cursos total ingresos
        Try

            ' Untyped, so the same variable holds the strings, counts and prices in turn.
            Dim L_registros

            L_registros = LanzarSQL_String("select nombre from form_Cursos where cod_curso = " & L_ncurso, "cn")
            ' Empty or "NULL" results leave the template cell unchanged.
            If L_registros <> "" And L_registros <> "NULL" Then
                L_Hoja.Cell("D1").Value = L_registros
            End If

            L_registros = LanzarSQL_String("select calendario from form_Cursos where cod_curso = " & L_ncurso, "cn")
            If L_registros <> "" And L_registros <> "NULL" Then
                L_Hoja.Cell("D2").Value = L_registros
            End If


            'total de asientos pagados
            L_registros = LanzarSQL_Long("select count([NUM INSCRIPCION]) from form_Inscripciones where (confirmado = 'True' or pagado = 'True') and [COD CURSO] = " & L_ncurso, "cn")
            ' Total of confirmed or paid inscriptions for the course.
            L_Hoja.Cell("E4").Value = L_registros


            'Asientos pagados de colegiados
            L_registros = LanzarSQL_Long("select count([NUM INSCRIPCION]) from form_Inscripciones where Iccolegiado IS NOT NULL and (confirmado = 'True' or pagado = 'True') and [COD CURSO] = " & L_ncurso, "cn")

            ' The three groups below split inscriptions by which of Iccolegiado and Iccliente is
            ' filled. Each count sits in row 6 and its matching price in row 7 of the same column.
            L_Hoja.Cell("C6").Value = L_registros

            L_registros = LanzarSQL_Double("select [PRECIO COLEGIADO] from form_Cursos where cod_curso = " & L_ncurso)
            L_Hoja.Cell("C7").Value = L_registros

            'Asientos pagados de no colegiados
            L_registros = LanzarSQL_Long("select count([NUM INSCRIPCION]) from form_Inscripciones where Iccliente IS NOT NULL and (confirmado = 'True' or pagado = 'True') and [COD CURSO] = " & L_ncurso, "cn")

            L_Hoja.Cell("H6").Value = L_registros

            L_registros = LanzarSQL_Double("select [PRECIO NO COLEGIADO] from form_Cursos where cod_curso = " & L_ncurso)
            L_Hoja.Cell("H7").Value = L_registros

            'Asientos pagados de otros
            L_registros = LanzarSQL_Long("select count([NUM INSCRIPCION]) from form_Inscripciones where Iccliente IS NULL and Iccolegiado IS NULL and (confirmado = 'True' or pagado = 'True') and [COD CURSO] = " & L_ncurso, "cn")

            L_Hoja.Cell("L6").Value = L_registros

            L_registros = LanzarSQL_Double("select precioOtros from form_Cursos where cod_curso = " & L_ncurso)
            L_Hoja.Cell("L7").Value = L_registros

            ' The filled workbook goes to a new temporary file, and the template itself is not
            ' saved. Process.Start opens the file with the program associated with .xlsx.
            Dim L_Fichero = NuevoFicheroTemporal("xlsx")
            L_Libro.SaveAs(L_Fichero)
            Process.Start(L_Fichero)
        Catch ex As Exception
            AlmacenarERROR("Incidencia", ex.Message, "fFormacion-Abrir_Excel", False)
            MsgBox("Incidencia en el informe económico: " & ex.Message)
        End Try

        ' Runs after both success and failure, releasing the workbook.
        L_Libro.Dispose()

        ' This runs even when the report failed; errors inside the Try are logged and shown to
        ' the user.
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' The query must return columns named CPonente, DNI, Nombre, Localidad, Direccion, CP and
    ''' Provincia. If one is missing, Columns.Item throws and the catch shows the message.
    ''' </summary>
    Public Sub CargarGridPonentes(ByVal query As String)
        Try
            Dim da As New SqlClient.SqlDataAdapter
            Dim ds As New DataSet

            da = New SqlClient.SqlDataAdapter(query, cn)
            da.Fill(ds)
            Me.GridPonentes.DataSource = ds.Tables(0)
            GridPonentes.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' The key column stays in the bound table but is hidden from the user.
            GridPonentes.Columns.Item("CPonente").Visible = False
            Me.GridPonentes.Columns.Item("DNI").HeaderText = "CIF"
            Me.GridPonentes.Columns.Item("Nombre").HeaderText = "Nombre"
            Me.GridPonentes.Columns.Item("Localidad").HeaderText = "Municipio"
            Me.GridPonentes.Columns.Item("Direccion").HeaderText = "Dirección"
            Me.GridPonentes.Columns.Item("CP").HeaderText = "CP"
            Me.GridPonentes.Columns.Item("Provincia").HeaderText = "Provincia"

        Catch ex As Exception
            AlmacenarERROR("Incidencia-235", ex.Message, "Cargar grid formacion-ponentes ", False)
            MsgBox("Incidencia, no se pudo agregar el ponente al grid")
        End Try

    End Sub

    ''' <summary>
    ''' Adds rows to GridAlumnos's own columns, without binding, in the order given below. Existing
    ''' rows are not cleared, so calling this twice duplicates them.
    ''' </summary>
    Public Sub CargarGridAlumnos(ByVal query As String)

        Dim dt As New System.Data.DataTable
        Dim da As New System.Data.SqlClient.SqlCommand(query, cn)

        Try
            ' ExecuteReader needs cn to be open already.
            Dim dataRdr As System.Data.IDataReader = da.ExecuteReader()
            dt.Load(dataRdr)

            For Each R As DataRow In dt.Rows

                ' The sixth cell is True for rows with a colegiado id and False for rows with a
                ' client id. A row with both ids shows twice, once with each flag, and a row with
                ' neither is skipped.
                If Not (IsDBNull(R("Iccolegiado"))) Then
                    GridAlumnos.Rows.Add(R("Iccliente"), R("Iccolegiado"), R("COD CURSO"), R("Nombre"), R("DNI"), True, R("FechaInscripcion"), R("confirmado"), R("FORMA DE PAGO"), R("PAGADO"), R("asistenciaMin"), R("¿CERTIFICAR?"), R("DIPLOMA"), R("calificacion"))
                End If

                If Not (IsDBNull(R("Iccliente"))) Then
                    GridAlumnos.Rows.Add(R("Iccliente"), R("Iccolegiado"), R("COD CURSO"), R("Nombre"), R("DNI"), False, R("FechaInscripcion"), R("confirmado"), R("FORMA DE PAGO"), R("PAGADO"), R("asistenciaMin"), R("¿CERTIFICAR?"), R("DIPLOMA"), R("calificacion"))
                End If
            Next

        Catch ex As Exception
            AlmacenarERROR("Incidencia-235", ex.Message, "Cargar grid formacion-alumnos ", False)
            MsgBox("Incidencia, no se pudo agregar el alumno al grid")
        End Try

    End Sub

    Public Sub CargarGridHistorico()
        ' Newest movements come first.
        Dim Caux As String = "SELECT mov_fecha, mov_denominacion, mov_descripcion from form_Movimientos where mov_ncurso=" & L_ncurso & " ORDER BY mov_fecha DESC"
        Dim Taux As New DataTable
        Try
            Using da As New SqlClient.SqlDataAdapter(Caux, cn)
                da.Fill(Taux)
            End Using
            GridHistorico.DataSource = Taux
            GridHistorico.RowHeadersVisible = False
            ' Headers are set by position, so they depend on the column order in the SELECT above.
            GridHistorico.Columns(0).HeaderText = "Fecha"
            GridHistorico.Columns(1).HeaderText = "Estado"
            GridHistorico.Columns(2).HeaderText = "Descripción"
            GridHistorico.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            GridHistorico.ColumnHeadersDefaultCellStyle.BackColor = Color.LightSteelBlue
        Catch E As Exception
            AlmacenarERROR("Incidencia-103", "¡¡¡ error al cargar grid estados !!!" & E.Message, "Fformacion", False)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the form to default values for a new course and stores it right away through
    ''' Almacenar.
    ''' </summary>
    Public Sub NuevoCurso()
        FechaCreacion.Text = ""
        IDCurso.Text = ""
        FechaInicio.Text = ""
        FechaFinal.Text = ""
        NumAlumnos.Text = ""
        ' Setting these texts fires the HuboModificacion handlers, so the form counts as modified.
        EstadoCurso.Text = "EN PROGRAMACIÓN"
        Inscritos.Text = 0
        ' MaxAlumnos is set before NumAlumnos, so the comparison in numAlumnos_TextChanged sees
        ' "0" against "100" and leaves Completo alone.
        MaxAlumnos.Text = 100
        MinAlumnos.Text = 0
        Duracion.Text = 200
        Asistencia.Text = 200
        NumAlumnos.Text = 0

        GridAlumnos.Visible = False
        Almacenar()
    End Sub

    ''' <summary>
    ''' Closes the form only if Almacenar returns True after the user picks Ok. Cancel closes
    ''' without saving, and an unmodified form closes at once.
    ''' </summary>
    Private Sub Salir()

        Dim Salgo As Boolean = False
        If L_Modificacion = True Then
            If MsgBoxResult.Ok = MsgBox("Desea guardar los cambios", MsgBoxStyle.OkCancel) Then
                Salgo = Almacenar()
            Else
                Salgo = True
            End If
        Else
            Salgo = True
        End If

        If Salgo = True Then
            Me.Close()
        End If

    End Sub

    Private Sub BorrarCurso()
        Dim L_SQL As String
        Dim cmd2 As New SqlClient.SqlCommand
        Dim cmd3 As New SqlClient.SqlCommand

        Try
            ' Deletes the course first and then its speakers. If the first delete throws, the
            ' second never runs. L_SQL holds whichever statement was running when the error is
            ' logged.
            L_SQL = "DELETE FROM form_Cursos WHERE cod_curso =" & L_ncurso

            cmd2.Connection = cn
            cmd2.CommandText = L_SQL
            cmd2.ExecuteNonQuery()

            L_SQL = "DELETE FROM form_Ponentes where CCurso =" & L_ncurso

            cmd3.Connection = cn
            cmd3.CommandText = L_SQL
            cmd3.ExecuteNonQuery()

        Catch ex As Exception
            AlmacenarERROR("Incidencia-199-2", L_SQL & " " & ex.Message, "fFormacion_Borrar", False)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the movements window modally for this course and passes this form to it. Any exception
    ''' is swallowed without being logged.
    ''' </summary>
    Private Sub AbrirMovimientos()
        Try
            Dim F As New F_Movimientos
            F.FormFormacion = Me
            F.L_ncurso = L_ncurso
            F.lblTitulo.Text = "Curso " & L_ncurso & " (" & NombreCurso.Text & ")"
            F.ShowDialog()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each RellenarCombo function adds items without clearing the list first. It returns False
    ''' only if adding items throws, after logging the error.
    ''' </summary>
    Public Function RellenarCombo_TipoInscripcion(ByVal cbo As ComboBox) As Boolean
        Dim R As Boolean = True
        Try
            cbo.Items.Add("ORDEN")
            cbo.Items.Add("SORTEO")
        Catch ex As Exception
            AlmacenarERROR("Incidencia-9.1", " - " & ex.Message, "fFormacion-RellenarCombo_TipoInscripcion", False)
            R = False
        End Try
        Return R
    End Function

    Public Function RellenarCombo_Modalidad(ByVal cbo As ComboBox) As Boolean
        Dim R As Boolean = True
        Try
            cbo.Items.Add("ON-LINE")
            cbo.Items.Add("PRESENCIAL")
            cbo.Items.Add("PRESENCIAL Y ON-LINE")
            cbo.Items.Add("PERMANENTE")
        Catch ex As Exception
            AlmacenarERROR("Incidencia-9.1", " - " & ex.Message, "fFormacion-RellenarCombo_TipoInscripcion", False)
            R = False
        End Try
        Return R
    End Function

    Public Function RellenarCombo_Num(ByVal max As Integer, ByVal cbo As ComboBox) As Boolean
        Dim R As Boolean = True
        Try
            ' A max below 1 adds nothing. A max of 5 adds the integers 1 through 5.
            For numero = 1 To max
                cbo.Items.Add(numero)
            Next
        Catch ex As Exception
            AlmacenarERROR("Incidencia-9.1", " - " & ex.Message, "fFormacion-RellenarCombo_Num", False)
            R = False
        End Try
        Return R
    End Function

    Private Sub CmdGuardar_Click(sender As Object, e As EventArgs) Handles CmdGuardar.Click
        Almacenar()
    End Sub

    Private Sub CmdSalir_Click(sender As Object, e As EventArgs) Handles CmdSalir.Click
        Salir()
    End Sub

    Private Sub SalirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalirToolStripMenuItem.Click
        Salir()
    End Sub

    ''' <summary>
    ''' These handlers also fire when code changes values, as NuevoCurso and NoAdmitirAlumno do, not
    ''' only when the user edits. They only ever set the flag, and saving elsewhere is what clears
    ''' it.
    ''' </summary>
    Private Sub HuboModificacion_TextBox(sender As Object, e As EventArgs) Handles NombreCurso.TextChanged, Descripcion.TextChanged, Objetivos.TextChanged, Programa.TextChanged, Calendario.TextChanged, Horario.TextChanged, Inscritos.TextChanged
        L_Modificacion = True
        CmdGuardar.Enabled = True
    End Sub

    Private Sub HuboModificacion_ComboBox(sender As Object, e As EventArgs) Handles EstadoCurso.TextChanged, AreaTematica.TextChanged, TipoActividad.TextChanged, ColegioOrg.TextChanged, Lugar.TextChanged, TipoInsc.TextChanged, Requisitos.TextChanged, Modalidad.TextChanged
        L_Modificacion = True
        CmdGuardar.Enabled = True
    End Sub

    Private Sub HuboModificacion_DateTimePicker(sender As Object, e As EventArgs) Handles fLimite.ValueChanged, fInicio.ValueChanged, fFinal.ValueChanged
        L_Modificacion = True
        CmdGuardar.Enabled = True
    End Sub

    Private Sub HuboModificacion_CheckBox(sender As Object, e As EventArgs) Handles Completo.CheckedChanged
        L_Modificacion = True
        CmdGuardar.Enabled = True
    End Sub

    Private Sub numAlumnos_TextChanged(sender As Object, e As EventArgs) Handles NumAlumnos.TextChanged
        ' This compares the two strings as text and can only set Completo, never clear it. "100"
        ' matches "100", but "100" does not match " 100".
        If NumAlumnos.Text = MaxAlumnos.Text Then
            Completo.Checked = True
        End If
    End Sub

End Class

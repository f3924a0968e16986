' Code-behind for a course form that loads, saves and updates one training course row in
' form_Cursos through the shared connection cn, keyed by the shared course number L_ncurso.
' MostrarCurso fills the controls from a query and sets L_ncurso; Almacenar reads the controls
' back, validates them and inserts a row when L_ncurso is 0 or updates the matching row otherwise.
' AgregarPonente and AdmitirAlumno act on the course L_ncurso points to, so they need it set
' first. The flags L_Modificacion and CmdGuardar.Enabled travel together: editing actions turn
' them on, and loading or saving turns them off.
Imports System.Data.SqlClient


Partial Public Class fFormacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Combos built from form_Cursos use GROUP BY, so they offer each distinct value already stored
    ''' once, in sorted order; the others come from fixed fillers with numeric limits 100 or 200.
    ''' </summary>
    Public Sub fFormacion_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        lblUsuario.Text = G_Usuario_Nombre
        IDCurso.Text = L_ncurso

        RellenarCombo("select tipoActividad from form_Cursos group by tipoActividad order by tipoActividad", TipoActividad, "cn")
        RellenarCombo("select areaTematica from form_Cursos group by areaTematica order by areaTematica", AreaTematica, "cn")
        RellenarCombo("select Provincia from MINORACIONES order by Provincia", ColegioOrg, "cn")
        RellenarCombo("Select lugarImparticion from form_Cursos group by lugarImparticion order by lugarImparticion", Lugar, "cn")
        RellenarCombo("Select requisitos from form_Cursos group by requisitos order by requisitos", Requisitos, "cn")
        RellenarCombo_TipoInscripcion(TipoInsc)
        RellenarCombo_Modalidad(Modalidad)
        RellenarCombo_Num(100, MaxAlumnos)
        RellenarCombo_Num(100, MinAlumnos)
        RellenarCombo_EstadoCurso(EstadoCurso)
        RellenarCombo_Num(200, Duracion)
        RellenarCombo_Num(200, Asistencia)

        ' Inscritos and Completo start disabled because Almacenar recomputes them from
        ' form_Inscripciones rather than taking typed values.
        SesionVideoconf.Enabled = False
        Inscritos.Enabled = False
        Completo.Enabled = False
        ' Saving starts disabled; AgregarPonente is the method here that turns both flags back on.
        L_Modificacion = False
        CmdGuardar.Enabled = False
    End Sub
    ''' <summary>
    ''' Guardar is set only inside Almacenar, True when it was entered with an existing course
    ''' number; closing with it False calls BorrarCurso.
    ''' </summary>
    Public Function fFormacion_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If Not Guardar Then BorrarCurso()
    End Function
    ''' <summary>
    ''' Returns True only when DA.Update completes; each validation failure and the Catch block
    ''' return False.
    ''' </summary>
    Public Function Almacenar() As Boolean
        Dim Resultado As Boolean = True
        ' L_ncurso = 0 chooses the insert path, and Resultado then means "new course" for the rest
        ' of the method, not the return value.
        If L_ncurso <> 0 Then
            Resultado = False
            Guardar = True
        Else
            Guardar = False
        End If
        lblmensajes.Text = ""
        lblmensajes.Visible = True
        Dim FilaCurso As DataRow
        Dim DS As New DataSet()
        Dim DA As New SqlDataAdapter()
        Dim strCursos As String
        Dim cb As SqlCommandBuilder
        Try
            If Resultado = True Then ' AÑADIR CURSO NUEVO
                ' The condition 1=0 returns no rows but still yields the column schema, which
                ' Rows.Add and the command builder need.
                strCursos = "select * from form_Cursos where 1=0"
                ' The new code is the current maximum plus one, e.g. a highest COD_CURSO of 41
                ' gives 42.
                L_ncurso = LanzarSQL_Long("Select Max(COD_CURSO) from form_Cursos", "cn") + 1
                FechaCreacion.Text = G_FechaServidor_S
            Else 'Modificar curso existente
                strCursos = "select * from form_Cursos where COD_CURSO = " & L_ncurso
            End If
            DA = New SqlDataAdapter(strCursos, cn)
            DA.Fill(DS, "TABLA")
            ' The builder derives the INSERT and UPDATE commands from the SELECT above, so the row
            ' must come from this same adapter.
            cb = New SqlCommandBuilder(DA)
            DA.InsertCommand = cb.GetInsertCommand()
            DA.UpdateCommand = cb.GetUpdateCommand()
            If Resultado = True Then ' AÑADIR CURSO NUEVO
                FilaCurso = DS.Tables("TABLA").Rows.Add()
                FilaCurso("COD_CURSO") = L_ncurso
            Else 'Modificar curso existente
                FilaCurso = DS.Tables("TABLA").Rows(0)
            End If
            ' A verification code is generated only when the row has none, so an existing code
            ' survives later saves.
            If IsDBNull(FilaCurso("codCSV")) Then
                FilaCurso("codCSV") = NuevoCodigoVerificacion("F", L_ncurso)
                L_codCSV = FilaCurso("codCSV")
                codCSV.Text = "CSV: " & L_codCSV
            End If

            FilaCurso("NOMBRE") = NombreCurso.Text
            FilaCurso("DESCRIPCIÓN") = Descripcion.Text
            FilaCurso("OBJETIVOS") = Objetivos.Text
            FilaCurso("INDICE PROGRAMA") = Programa.Text
            FilaCurso("tipoActividad") = TipoActividad.Text
            FilaCurso("areaTematica") = AreaTematica.Text
            FilaCurso("colegioOrganizador") = ColegioOrg.Text
            FilaCurso("lugarImparticion") = Lugar.Text
            FilaCurso("tipoInscripcion") = TipoInsc.Text
            FilaCurso("requisitos") = Requisitos.Text
            ' The videoconference session is written only when the modality is one of the two
            ' online values; otherwise the stored column keeps its previous content.
            FilaCurso("modalidad") = Modalidad.Text

            ' SESIÓN VIDEOCOCNFERENCIA
            If FilaCurso("modalidad") = "PRESENCIAL Y ON-LINE" Or FilaCurso("modalidad") = "ON-LINE" Then FilaCurso("sesionVideoconf") = SesionVideoconf.Text

            ' Non-numeric prices are skipped, so an existing course keeps its stored price and a
            ' new one leaves the column empty.
            If IsNumeric(PrecioCol.Text) Then FilaCurso("PRECIO COLEGIADO") = PrecioCol.Text
            If IsNumeric(PrecioNoCol.Text) Then FilaCurso("PRECIO NO COLEGIADO") = PrecioNoCol.Text
            If IsNumeric(PrecioOtros.Text) Then FilaCurso("precioOtros") = PrecioOtros.Text

            ' NÚMERO DE ALUMNOS MÁXIMO Y MÍNIMO ( VALIDADO 21/05/18)
            If IsNumeric(MaxAlumnos.Text) Then
                ' Both limits are written only when max >= min, e.g. 20 and 15 pass while 15 and
                ' 20 abort the save; text IsNumeric accepts but Integer.Parse rejects, such as
                ' 12.5, ends in the Catch block.
                If IsNumeric(MinAlumnos.Text) Then
                    If Integer.Parse(MaxAlumnos.Text) >= Integer.Parse(MinAlumnos.Text) Then
                        FilaCurso("numMaxAlumnos") = MaxAlumnos.Text
                        FilaCurso("numMinAlumnos") = MinAlumnos.Text
                    Else
                        L_Modificacion = False
                        CmdGuardar.Enabled = False
                        Almacenar = False
                        ' A new course gives back its tentative number, so the next attempt takes
                        ' the insert path again.
                        If Resultado Then L_ncurso = 0
                        MsgBox("El máximo número de alumnos debe ser mayor que el mínimo número de alumnos")
                        Exit Function
                    End If
                    FilaCurso("numMinAlumnos") = MinAlumnos.Text
                End If
                ' Reached also when the minimum is not numeric, so the maximum alone is stored.
                FilaCurso("numMaxAlumnos") = MaxAlumnos.Text
            End If

            ' Inscritos counts every registration, while the next query counts only the confirmed
            ' or paid ones.
            Inscritos.Text = LanzarSQL_Long("select count([NUM INSCRIPCION]) from form_Inscripciones where [COD CURSO] = " & L_ncurso, "cn")
            FilaCurso("NUMERO DE ALUMNOS") = Inscritos.Text

            NumAlumnos.Text = LanzarSQL_Long("select count([NUM INSCRIPCION]) from form_Inscripciones where (confirmado = 'True' or pagado = 'True') and [COD CURSO] = " & L_ncurso, "cn")
            FilaCurso("Nº ALUMNOS FINALES") = NumAlumnos.Text

            ' ACTUALIZAR EL NUM MAX ALUMNOS
            If IsNumeric(MaxAlumnos.Text) Then
                ' The course is marked full when the confirmed count reaches or exceeds the
                ' maximum, e.g. 20 of 20.
                If Integer.Parse(MaxAlumnos.Text) <= Integer.Parse(NumAlumnos.Text) Then
                    Completo.Checked = True
                Else
                    Completo.Checked = False
                End If
            End If

            ' ESTADO DEL CURSO
            If EstadoCurso.Text <> L_CambioEstado Then L_CambioEstado = EstadoCurso.Text
            ' L_CambioEstado, which MostrarCurso sets to the loaded state, is updated to the
            ' chosen state before it is written.
            FilaCurso("estado") = EstadoCurso.Text

            If Completo.Checked = True Then
                FilaCurso("completo") = True
            Else
                FilaCurso("completo") = False
            End If

            FilaCurso("calendario") = Calendario.Text
            ' The creation date is written only while the column is empty, so later saves keep the
            ' first date.
            If IsDBNull(FilaCurso("fechaCreacion")) And FechaCreacion.Text <> "" Then FilaCurso("fechaCreacion") = FechaCreacion.Text

            ' MinDate marks a date as unset (MostrarCurso puts it there for null columns), and an
            ' unset picker leaves its column unchanged.
            If fInicio.Value.Date <> fInicio.MinDate Then
                If fFinal.Value.Date <> fFinal.MinDate Then
                    ' With all three dates set, the order check needs limit <= start <= end, e.g.
                    ' start 10, end 15, limit 5 passes and limit 12 fails.
                    If fLimite.Value.Date <> fLimite.MinDate Then
                        ' VALIDAR FECHAS
                        If fInicio.Value.Date <= fFinal.Value.Date And fLimite.Value.Date <= fInicio.Value.Date And fLimite.Value.Date <= fFinal.Value.Date Then
                            FilaCurso("FECHA INICIO") = fInicio.Value.Date
                            FilaCurso("fechaFinal") = fFinal.Value.Date
                            FilaCurso("FECHA LIMITE INSCRIPCIÓN") = fLimite.Value
                            FechaInicio.Text = fInicio.Value
                            FechaFinal.Text = fFinal.Value
                        Else
                            L_Modificacion = False
                            CmdGuardar.Enabled = False
                            Almacenar = False
                            If Resultado Then L_ncurso = 0
                            MsgBox("Introduzca un intervalo válido de fechas")
                            Exit Function
                        End If
                        ' ASIGNO LA FECHA LÍMITE AQUÍ PORQUE AUNQUE APAREZCA 00 EN EL TEXTBOX, PUEDE EXISTIR EL DATO EN EL DATETIMEPICKER
                        FilaCurso("FECHA LIMITE INSCRIPCIÓN") = fLimite.Value.Date
                    End If
                    ' When the limit picker is unset, start and end are stored without being
                    ' compared.
                    FilaCurso("fechaFinal") = fFinal.Value.Date
                End If
                FilaCurso("FECHA INICIO") = fInicio.Value.Date
            End If

            FilaCurso("horario") = Horario.Text
            If IsNumeric(Duracion.Text) Then
                If IsNumeric(Asistencia.Text) Then
                    ' Duration must be at least the minimum attendance, e.g. 30 hours with 24
                    ' passes and 20 with 24 aborts.
                    If Integer.Parse(Duracion.Text) >= Integer.Parse(Asistencia.Text) Then
                        FilaCurso("DURACIÓN") = Duracion.Text
                        FilaCurso("asistenciaMin") = Asistencia.Text
                    Else
                        L_Modificacion = False
                        CmdGuardar.Enabled = False
                        Almacenar = False
                        If Resultado Then L_ncurso = 0
                        MsgBox("Las horas de duración del curso debe ser más que las de asistencia mínima")
                        Exit Function
                    End If
                    FilaCurso("asistenciaMin") = Asistencia.Text
                End If
                FilaCurso("DURACIÓN") = Duracion.Text
            End If


            ' The adapter sends an INSERT for the added row or an UPDATE for the changed one,
            ' depending on the path chosen above.
            DA.Update(DS, "TABLA")
            L_Modificacion = False
            CmdGuardar.Enabled = False

            lblmensajes.Text = "Guardado Correctamente"

            Almacenar = True
        Catch ex As Exception
            lblmensajes.Text = "¡¡¡ NO SE GUARDÓ EL CURSO ACTUAL !!!"
            MsgBox("¡¡¡ NO SE GUARDÓ EL CURSO ACTUAL !!!", vbCritical)
            Almacenar = False
            ' As in the validation exits, a failed insert gives back the tentative course number.
            If Resultado Then L_ncurso = 0
            AlmacenarERROR("Incidencia-101", "¡¡¡ NO SE GUARDÓ EL CURSO ACTUAL !!!" + ex.Message, "Fformacion.Almacenar", False)
        End Try
        Me.Cursor = Cursors.Default

    End Function
    ''' <summary>
    ''' Links an existing client as speaker of the current course, then reloads the speaker grid and
    ''' enables saving; failures are logged and shown, not rethrown.
    ''' </summary>
    Public Sub AgregarPonente(ByVal Ponente As Integer)
        Dim vSQL As String = ""
        Try
            vSQL = "insert into form_Ponentes (CPonente, CCurso) values (" & Ponente & ", " & L_ncurso & ")"
            Dim comando As New SqlCommand()
            comando.Connection = cn
            comando.CommandText = vSQL
            comando.ExecuteNonQuery()
            ' The grid is reloaded from the database so it shows the row just inserted.
            CargarGridPonentes("select CPonente, DNI, Nombre, Localidad, Direccion, CP, Provincia from CLIENTES, form_Ponentes where CPonente = CCliente and CCurso = " & L_ncurso)

            L_Modificacion = True
            CmdGuardar.Enabled = True

        Catch ex As Exception
            AlmacenarERROR("Incidencia-107", vSQL & ex.Message, "fcontratos - AgregarPonente", False)
            MsgBox("Incidencia, no se pudo agregar al ponente")
        End Try
    End Sub
    ''' <summary>
    ''' Takes the full SQL text from the caller and returns True once the course controls and grids
    ''' are filled.
    ''' </summary>
    Public Function MostrarCurso(ByVal vsqlcontrato) As Boolean
        GridAlumnos.Visible = True

        lblCurso.Text = ""
        lblTipoCurso.Text = ""
        Dim DT As New DataTable
        Dim comando As SqlCommand, vrowCurso As DataRow
        Try
            DT.TableName = "tablalectura"

            comando = New SqlCommand(vsqlcontrato, cn)
            ' The reader is loaded into an in-memory table so the rows can be walked after the
            ' query completes.
            DT.Load(comando.ExecuteReader())

            ' The function returns False when the query finds no course. Exceptions in the body
            ' are shown in a message and also return False.
            If DT.Rows.Count = 0 Then
                MsgBox("El número de curso introducido no existe")
                Return False
            Else
                ' Each row overwrites the same controls, so with several rows the last one is what
                ' stays shown and in L_ncurso.
                For Each vrowCurso In DT.Rows
                    L_ncurso = vrowCurso.Item("cod_curso")

                    ' Null columns leave the control as it was, so values from a course shown
                    ' earlier can remain.
                    If Not IsDBNull(vrowCurso.Item("nombre")) Then
                        NombreCurso.Text = vrowCurso.Item("nombre")
                        lblCurso.Text = vrowCurso.Item("nombre")
                    End If
                    If Not IsDBNull(vrowCurso.Item("DESCRIPCIÓN")) Then Descripcion.Text = vrowCurso.Item("DESCRIPCIÓN")
                    If Not IsDBNull(vrowCurso.Item("objetivos")) Then Objetivos.Text = vrowCurso.Item("objetivos")
                    If Not IsDBNull(vrowCurso.Item("INDICE PROGRAMA")) Then Programa.Text = vrowCurso.Item("INDICE PROGRAMA")
                    If Not IsDBNull(vrowCurso.Item("tipoActividad")) Then
                        TipoActividad.Text = vrowCurso.Item("tipoActividad")
                        lblTipoCurso.Text = vrowCurso.Item("tipoActividad")
                    End If
                    If Not IsDBNull(vrowCurso.Item("areaTematica")) Then AreaTematica.Text = vrowCurso.Item("areaTematica")
                    If Not IsDBNull(vrowCurso.Item("colegioOrganizador")) Then ColegioOrg.Text = vrowCurso.Item("colegioOrganizador")
                    If Not IsDBNull(vrowCurso.Item("lugarImparticion")) Then Lugar.Text = vrowCurso.Item("lugarImparticion")
                    If Not IsDBNull(vrowCurso.Item("tipoInscripcion")) Then TipoInsc.Text = vrowCurso.Item("tipoInscripcion")
                    If Not IsDBNull(vrowCurso.Item("requisitos")) Then Requisitos.Text = vrowCurso.Item("requisitos")
                    If Not IsDBNull(vrowCurso.Item("modalidad")) Then Modalidad.Text = vrowCurso.Item("modalidad")
                    If Not IsDBNull(vrowCurso.Item("sesionVideoconf")) Then SesionVideoconf.Text = vrowCurso.Item("sesionVideoconf")
                    ' Prices get two decimals and grouping, e.g. 1234.5 shows as 1,234.50 where
                    ' the culture uses a comma for grouping.
                    If Not IsDBNull(vrowCurso.Item("PRECIO COLEGIADO")) Then PrecioCol.Text = Format(vrowCurso.Item("PRECIO COLEGIADO"), "##,##0.00")
                    If Not IsDBNull(vrowCurso.Item("PRECIO NO COLEGIADO")) Then PrecioNoCol.Text = Format(vrowCurso.Item("PRECIO NO COLEGIADO"), "##,##0.00")
                    If Not IsDBNull(vrowCurso.Item("precioOtros")) Then PrecioOtros.Text = Format(vrowCurso.Item("precioOtros"), "##,##0.00")
                    If Not IsDBNull(vrowCurso.Item("numMaxAlumnos")) Then MaxAlumnos.Text = vrowCurso.Item("numMaxAlumnos")
                    If Not IsDBNull(vrowCurso.Item("numMinAlumnos")) Then MinAlumnos.Text = vrowCurso.Item("numMinAlumnos")

                    ' The counts come from form_Inscripciones at load time, not from the stored
                    ' course columns.
                    Inscritos.Text = LanzarSQL_Long("select count([NUM INSCRIPCION]) from form_Inscripciones where [COD CURSO] = " & L_ncurso, "cn")
                    NumAlumnos.Text = LanzarSQL_Long("select count([NUM INSCRIPCION]) from form_Inscripciones where (confirmado = 'True' or pagado = 'True') and [COD CURSO] = " & L_ncurso, "cn")

                    If Not IsDBNull(vrowCurso.Item("estado")) Then EstadoCurso.Text = vrowCurso.Item("estado")
                    ' Keeps the loaded state as the reference that Almacenar compares against.
                    L_CambioEstado = EstadoCurso.Text

                    If Not IsDBNull(vrowCurso.Item("fechaCreacion")) Then FechaCreacion.Text = vrowCurso.Item("fechaCreacion")

                    '-----------------
                    'BUSCA LOS ALUMNOS
                    '-----------------
                    IDCurso.Text = vrowCurso.Item("cod_curso")
                    If Not IsDBNull(vrowCurso.Item("codCSV")) Then
                        L_codCSV = vrowCurso.Item("codCSV")
                        codCSV.Text = "CSV: " & L_codCSV
                    End If
                    If Not IsDBNull(vrowCurso.Item("calendario")) Then Calendario.Text = vrowCurso.Item("calendario")

                    ' A null date puts the picker at MinDate, the marker Almacenar reads as unset.
                    If Not IsDBNull(vrowCurso.Item("FECHA INICIO")) Then
                        fInicio.Text = vrowCurso.Item("FECHA INICIO")
                        FechaInicio.Text = vrowCurso.Item("FECHA INICIO")
                    Else
                        fInicio.Value = fInicio.MinDate
                    End If
                    If Not IsDBNull(vrowCurso.Item("fechaFinal")) Then
                        fFinal.Text = vrowCurso.Item("fechaFinal")
                        FechaFinal.Text = vrowCurso.Item("fechaFinal")
                    Else
                        fFinal.Value = fFinal.MinDate
                    End If
                    If Not IsDBNull(vrowCurso.Item("FECHA LIMITE INSCRIPCIÓN")) Then
                        fLimite.Text = vrowCurso.Item("FECHA LIMITE INSCRIPCIÓN")
                    Else
                        fLimite.Value = fLimite.MinDate
                    End If

                    If Not IsDBNull(vrowCurso.Item("horario")) Then Horario.Text = vrowCurso.Item("horario")
                    If Not IsDBNull(vrowCurso.Item("DURACIÓN")) Then Duracion.Text = vrowCurso.Item("DURACIÓN")
                    If Not IsDBNull(vrowCurso.Item("asistenciaMin")) Then Asistencia.Text = vrowCurso.Item("asistenciaMin")

                    CargarGridHistorico()
                    ' The union joins registrations of members (Iccliente null) with those of
                    ' clients (Iccolegiado null), ordered by registration date.
                    CargarGridAlumnos("select Iccolegiado, Iccliente, [COD CURSO], Nombre, DNI, FechaInscripcion, confirmado, [FORMA DE PAGO], PAGADO, asistenciaMin, [¿CERTIFICAR?], DIPLOMA, calificacion from form_Inscripciones, COLEGIADOS where CColegiado = Iccolegiado and Iccliente is null and [COD CURSO] = " & L_ncurso & "union select Iccolegiado, Iccliente, [COD CURSO], Nombre, DNI, FechaInscripcion, confirmado, [FORMA DE PAGO], PAGADO, asistenciaMin, [¿CERTIFICAR?], DIPLOMA, calificacion from form_Inscripciones, CLIENTES where CCliente = Iccliente and Iccolegiado is null and [COD CURSO] = " & L_ncurso & " order by FechaInscripcion")
                    CargarGridPonentes("select CPonente, DNI, Nombre, Localidad, Direccion, CP, Provincia from CLIENTES, form_Ponentes where CPonente = CCliente and CCurso = " & L_ncurso)

                Next
                ' A freshly loaded course counts as unmodified, so saving stays off until
                ' something changes.
                L_Modificacion = False
                CmdGuardar.Enabled = False
                MostrarCurso = True
            End If
        Catch ex As Exception
            ' Any failure, including a missing column, returns False after showing the message.
            MostrarCurso = False
            MsgBox("Incidencia, no se pudo cargar el curso: " & ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Counts one more confirmed student against the current course before admitting them, saving
    ''' the new count and the full flag; returns True when the admission fits, False when the course
    ''' is already marked full.
    ''' </summary>
    Public Function AdmitirAlumno()
        ' CÓDIGO PARA AUTOMATIZAR EL ACTUALIZAR EL ESTADO DEL CURSO CUANDO UNA ADMISIÓN
        Dim vNumalum, MAXAlum
        Dim vFila As DataRow
        Dim DS As New DataSet()
        Dim DA As SqlDataAdapter
        Dim cb As SqlCommandBuilder
        Dim strCursos As String = "select * from form_Cursos where COD_CURSO = " & L_ncurso
        DA = New SqlDataAdapter(strCursos, cn)
        DA.Fill(DS, "ACTUALIZOCURSO")
        cb = New SqlCommandBuilder(DA)
        DA.UpdateCommand = cb.GetUpdateCommand()
        ' No Try here: a course number with no row throws to the caller.
        vFila = DS.Tables("ACTUALIZOCURSO").Rows(0)
        vNumalum = vFila("Nº ALUMNOS FINALES")
        MAXAlum = vFila("numMaxAlumnos")

        ' Refreshes the stored confirmed count before the full check.
        vFila("Nº ALUMNOS FINALES") = LanzarSQL_Long("select count([NUM INSCRIPCION]) from form_Inscripciones where (confirmado = 'True' or pagado = 'True') and [COD CURSO] = " & L_ncurso, "cn")

        ' Si no estaba completo, antes de ingresar el próximo alumno compruebo si con el próximo ingreso toma el estado completo

        If IsDBNull(vFila("completo")) Then
            ' An unset full flag is first derived from the refreshed count, e.g. 20 confirmed with
            ' a maximum of 20 makes it True.
            If vFila("Nº ALUMNOS FINALES").Equals(vFila("numMaxAlumnos")) Then
                vFila("completo") = True
            Else
                vFila("completo") = False
            End If
        End If
        ' Only a course not yet full counts the new student and saves; a full one returns False
        ' with nothing written.
        If vFila("completo") = False Then
            ' The +1 counts the student being admitted, e.g. 19 confirmed becomes 20, which with a
            ' maximum of 20 marks the course full.
            vFila("Nº ALUMNOS FINALES") = LanzarSQL_Long("select count([NUM INSCRIPCION]) from form_Inscripciones where (confirmado = 'True' or pagado = 'True') and [COD CURSO] = " & L_ncurso, "cn") + 1

            If vFila("Nº ALUMNOS FINALES").Equals(vFila("numMaxAlumnos")) Then
                vFila("completo") = True
                Completo.Checked = vFila("completo")
            End If
            DA.Update(DS, "ACTUALIZOCURSO")
            NumAlumnos.Text = vFila("Nº ALUMNOS FINALES")
            AdmitirAlumno = True
        Else
            AdmitirAlumno = False
        End If
    End Function

End Class

''' <summary>
''' Lets the user search courses and open one from a grid. On load, five criterion combos and a
''' state combo are filled from Aux_Busqueda_Cursos. BuscarRegistros clears the three class-level
''' SQL fragments, then calls CampoBusqueda for each filled text box; each call reads that
''' criterion's row and appends joined tables to SQLTablas, join conditions to SQLWhere and a value
''' condition to SQLWhere2. The pieces are concatenated and passed to rellenar_flexgrid_Busquedas,
''' which runs the query and adds one grid row per course with two inscription counts.
''' Double-clicking a row opens fFormacion for that course code; the Nuevo button opens an empty
''' one.
''' </summary>
Public Class fbusquedacur
    ''' <summary>
    ''' Table fragments placed after " from form_Cursos"; it grows across the CampoBusqueda calls of
    ''' one search and is reset at the start of BuscarRegistros.
    ''' </summary>
    Dim SQLTablas As String
    ''' <summary>
    ''' Join conditions taken from the criterion's Where column, appended each time a criterion has
    ''' a non-empty Tablas value.
    ''' </summary>
    Dim SQLWhere As String
    ''' <summary>
    ''' Value conditions, one fragment per CampoBusqueda call, each starting with " and ".
    ''' </summary>
    Dim SQLWhere2 As String
    Private Sub fbusquedacur_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Public_form_fBusquedasCursos = Nothing
    End Sub

    Private Sub fbusquedacur_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The same list query fills all five combos, so each offers every criterion; the text
        ' shown by default in combo N is the row whose ORDEN equals N.
        Dim CriteriosBusquedas As String = "Select NombreCampoRetocado from Aux_Busqueda_Cursos ORDER BY NombreCampoRetocado"

        RellenarCombo(CriteriosBusquedas, cbo_busqueda0, "cn")
        cbo_busqueda0.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Cursos WHERE ORDEN=0", "cn")


        RellenarCombo(CriteriosBusquedas, cbo_busqueda1, "cn")
        cbo_busqueda1.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Cursos WHERE ORDEN=1", "cn")

        RellenarCombo(CriteriosBusquedas, cbo_busqueda2, "cn")
        cbo_busqueda2.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Cursos WHERE ORDEN=2", "cn")

        RellenarCombo(CriteriosBusquedas, cbo_busqueda3, "cn")
        cbo_busqueda3.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Cursos WHERE ORDEN=3", "cn")


        RellenarCombo(CriteriosBusquedas, cbo_busqueda4, "cn")
        cbo_busqueda4.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Cursos WHERE ORDEN=4", "cn")

        RellenarCombo_EstadoCurso(cmbEstados)
        cmbEstados.Items.Add("TODOS")
        cmbEstados.Text = "TODOS"


    End Sub
    ''' <summary>
    ''' Builds the full course query from the form's controls and hands it to
    ''' rellenar_flexgrid_Busquedas in six pieces.
    ''' </summary>
    Private Sub BuscarRegistros()
        Dim sql As String
        Dim Desc As String
        Dim F1 As String
        Dim sqlWhereInicial As String
        Dim sqlcodigos As String
        Dim sqlorden As String
        Dim e As String
        Try

            Cursor = Cursors.WaitCursor


            ' CampoBusqueda appends to these fields, so they must be emptied before its calls or
            ' conditions from the previous search would be kept.
            SQLTablas = ""
            SQLWhere = ""
            SQLWhere2 = ""
            sqlcodigos = ""
            ' The alias fechaInicio and the other column names must match the names read row by
            ' row in rellenar_flexgrid_Busquedas.
            Desc = " [FECHA INICIO] as fechaInicio, fechaFinal, fechaCreacion, COD_CURSO, form_Cursos.NOMBRE, estado, colegioOrganizador "
            F1 = " from form_Cursos"

            ' Val takes the leading number, so "25abc" gives "Select top (25)" and "abc" gives top
            ' (0), which returns no rows.
            If TxtUltimos.Text <> "" Then
                sql = "Select top (" & CLng(Val(TxtUltimos.Text)) & ")" & Desc

            Else
                sql = "Select" & Desc
            End If

            ' Empty boxes add nothing; every filled box adds its condition, and all conditions are
            ' joined with AND.
            If txt_busqueda0.Text <> "" Then CampoBusqueda(0)
            If txt_busqueda1.Text <> "" Then CampoBusqueda(1)
            If txt_busqueda2.Text <> "" Then CampoBusqueda(2)
            If txt_busqueda3.Text <> "" Then CampoBusqueda(3)
            If txt_busqueda4.Text <> "" Then CampoBusqueda(4)

            If cmbEstados.Text <> "TODOS" Then sqlcodigos = " and estado ='" & Replace(cmbEstados.Text, "'", "''") & "'"

            ' " Where 1=1 " lets every later fragment begin with " and " whichever filters are
            ' present.
            sqlWhereInicial = " Where 1=1 "
            sqlorden = " order by COD_CURSO desc"



            ' Resulting order: select list, from form_Cursos plus tables, Where 1=1, join
            ' conditions, value conditions, state, order by. With no filters and TxtUltimos "10"
            ' it reads "Select top (10) [FECHA INICIO] as fechaInicio, ... from form_Cursos Where
            ' 1=1  order by COD_CURSO desc".
            rellenar_flexgrid_Busquedas(sql, F1 & SQLTablas, sqlWhereInicial, SQLWhere, SQLWhere2 & sqlcodigos, sqlorden)

            Cursor = Cursors.Default

        Catch ex As Exception
            e = "Incidencia: " & Err.Number & " " & Err.Description
            AlmacenarERROR("Incidencia-85", e, "FALLO buscar registros", False)
        End Try
        ' Repeated after the Try so the wait cursor is also cleared when an error was logged.
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' indice is placed unquoted after cod_curso =, so it must be the numeric course code; it comes
    ''' from grid column 3.
    ''' </summary>
    Private Sub AbrirFormularioDatos(indice As String)
        Cursor = Cursors.WaitCursor
        Dim frm As New fFormacion
        frm.MdiParent = FORM_PRINCIPAL
        frm.MostrarCurso("Select * from form_Cursos WHERE cod_curso = " & indice)
        frm.Show()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The six pieces are joined in the order given, with no separators added, so each piece
    ''' carries its own leading spaces.
    ''' </summary>
    Sub rellenar_flexgrid_Busquedas(vSQL1 As String, VSQL2 As String, vSQL3 As String, vSQL4 As String, vSQL5 As String, vSQL6 As String)
        Dim Dt As New DataTable
        Dim e As String
        Dim cmd As SqlClient.SqlCommand

        Try
            ' Clearing first means each search replaces the previous rows, and a failing query
            ' leaves the grid empty.
            LimpiarGrid()

            Dim SQL As String = vSQL1 & VSQL2 & vSQL3 & vSQL4 & vSQL5 & vSQL6
            cmd = New SqlClient.SqlCommand(SQL, cn)
            cmd.CommandTimeout = G_TimeOut
            Dt.Load(cmd.ExecuteReader())

            ' Each course costs two further queries for its counts, so the query count grows with
            ' the number of rows returned.
            For Each R As DataRow In Dt.Rows
                Dim fechaCreacionCurso As String = ""
                Dim codigoCurso As String = ""
                Dim NombreCurso As String = ""
                Dim colegioDueno As String = ""
                Dim estadoCurso As String = ""
                Dim fechaInicioCurso As String = ""
                Dim fechaFinalCurso As String = ""
                Dim numInscritos As String = ""
                Dim admitidos As String = ""


                ' Null columns stay as empty strings; other values are turned into text by
                ' implicit conversion.
                If Not IsDBNull(R("fechaCreacion")) Then fechaCreacionCurso = R("fechaCreacion")
                If Not IsDBNull(R("fechaInicio")) Then fechaInicioCurso = R("fechaInicio")
                If Not IsDBNull(R("fechaFinal")) Then fechaFinalCurso = R("fechaFinal")
                If Not IsDBNull(R("COD_CURSO")) Then codigoCurso = R("COD_CURSO")
                If Not IsDBNull(R("NOMBRE")) Then NombreCurso = R("NOMBRE")
                If Not IsDBNull(R("estado")) Then estadoCurso = R("estado")
                If Not IsDBNull(R("colegioOrganizador")) Then colegioDueno = R("colegioOrganizador")


                ' numInscritos counts every inscription of the course; admitidos counts only those
                ' marked confirmado or pagado as 'True'.
                numInscritos = LanzarSQL_Long("select count([NUM INSCRIPCION]) from form_Inscripciones where [COD CURSO] = " & codigoCurso, "cn")
                admitidos = LanzarSQL_Long("select count([NUM INSCRIPCION]) from form_Inscripciones where (confirmado = 'True' or pagado = 'True') and [COD CURSO] = " & codigoCurso, "cn")

                ' Argument order must match the grid's column order; column 3 holds the course
                ' code read on double-click.
                fxg_busqueda.Rows.Add(fechaInicioCurso, fechaFinalCurso, fechaCreacionCurso, codigoCurso, NombreCurso, estadoCurso, colegioDueno, numInscritos, admitidos)
            Next

            Dt = Nothing
            cmd = Nothing

        Catch ex As Exception
            e = "Incidencia: " & Err.Number & " " & Err.Description
            AlmacenarERROR("Incidencia-87", e, "FALLO rellenar", False)
            ' A second log entry stores the full SQL text so the failing statement can be seen.
            AlmacenarERROR("Incidencia-87-BIS", vSQL1 & VSQL2 & vSQL3 & vSQL4 & vSQL5 & vSQL6, "FALLO rellenar", False)
        End Try
    End Sub
    ''' <summary>
    ''' Turns one criterion box into SQL: it looks up the criterion selected in combo indice and
    ''' builds a condition from its TipoCampo and the user's text.
    ''' </summary>
    Private Sub CampoBusqueda(indice As Integer)

        Dim NombreCampoReal As String
        Dim sqlcampo As String
        Dim cmd As SqlClient.SqlCommand
        Dim SQL As String
        Dim TipoCampo As Object
        Dim Dato As String 'Dado por el usuario
        Dim SDato As String
        Dim posTabla As Integer
        Dim iValor As String
        Dim Dato2 As String
        Dim Dt As New DataTable
        Dim e As String
        Dim Dato1 As String
        Dim Dato3 As String

        Try
            Select Case indice
                Case 0
                    SQL = "Select * from Aux_busqueda_Cursos where NombreCampoRetocado='" & cbo_busqueda0.Text & "'"
                Case 1
                    SQL = "Select * from Aux_busqueda_Cursos where NombreCampoRetocado='" & cbo_busqueda1.Text & "'"
                Case 2
                    SQL = "Select * from Aux_busqueda_Cursos where NombreCampoRetocado='" & cbo_busqueda2.Text & "'"
                Case 3
                    SQL = "Select * from Aux_busqueda_Cursos where NombreCampoRetocado='" & cbo_busqueda3.Text & "'"
                Case 4
                    SQL = "Select * from Aux_busqueda_Cursos where NombreCampoRetocado='" & cbo_busqueda4.Text & "'"
            End Select

            cmd = New SqlClient.SqlCommand(SQL, cn)
            Dt = New DataTable
            Dt.Load(cmd.ExecuteReader())

            sqlcampo = ""
            For Each R As DataRow In Dt.Rows
                NombreCampoReal = R("NombreCampoReal") 'NOMBRE DEL CAMPO EN LA BASE DE DATOS

                If Not IsDBNull(R("Tablas")) Then
                    If R("Tablas") <> "" Then
                        ' InStr prevents adding the same table fragment twice when two criteria
                        ' need it; a fragment already contained inside added text is also skipped.
                        posTabla = InStr(SQLTablas, R("Tablas"))
                        If posTabla = 0 Then
                            SQLTablas = SQLTablas & R("Tablas")

                        End If
                        SQLWhere = SQLWhere & R("Where")

                    Else
                        SQLTablas = SQLTablas & ""
                        SQLWhere = SQLWhere & ""
                    End If
                End If


                Select Case indice
                    Case 0
                        Dato1 = txt_busqueda0.Text 'DADO POR EL USUARIO
                        Dato2 = cbo_busqueda0.Text
                    Case 1
                        Dato1 = txt_busqueda1.Text 'DADO POR EL USUARIO
                        Dato2 = cbo_busqueda1.Text
                    Case 2
                        Dato1 = txt_busqueda2.Text 'DADO POR EL USUARIO
                        Dato2 = cbo_busqueda2.Text
                    Case 3
                        Dato1 = txt_busqueda3.Text 'DADO POR EL USUARIO
                        Dato2 = cbo_busqueda3.Text
                    Case 4
                        Dato1 = txt_busqueda4.Text 'DADO POR EL USUARIO
                        Dato2 = cbo_busqueda4.Text
                End Select

                ' TipoCampo chooses the condition form; a type not listed below leaves sqlcampo
                ' empty, so nothing is added.
                TipoCampo = R("TipoCampo")
                If TipoCampo = "Texto" Then

                    ' Quotes are doubled, so O'Neil becomes LIKE '%O''Neil%'.
                    sqlcampo = " and " & NombreCampoReal & " LIKE '%" & Replace(Dato1, "'", "''") & "%'"

                ElseIf TipoCampo = "Numerico" Then
                    ' The box gives the lower bound; the InputBox, prefilled with the same value,
                    ' gives the upper. Accepting "3,5" twice gives ">=3.5 AND <=3.5"; cancelling
                    ' returns an empty string, which fails IsNumeric, so only the lower bound
                    ' stays.
                    SDato = CambiarComaxPunto(Dato1)
                    sqlcampo = " and " & NombreCampoReal & ">=" & SDato
                    iValor = InputBox(Dato2 & " intervalo máximo:", "Selección del intervalo", Dato1)
                    If IsNumeric(iValor) Then
                        Dato = CambiarComaxPunto(iValor)
                        sqlcampo = sqlcampo & " AND " & NombreCampoReal & "<=" & Dato
                    End If

                ElseIf TipoCampo = "NumericoSimple" Then
                    ' Single value, matched with equality and no interval prompt.
                    SDato = CambiarComaxPunto(Dato1)
                    sqlcampo = " and " & NombreCampoReal & "=" & SDato
                ElseIf TipoCampo = "Fecha" Then
                    ' An empty result from TratarFechas skips that bound, so either bound may be
                    ' missing; 00:00 and 23:59 stretch the range to whole days.
                    Dato1 = TratarFechas(Dato1)
                    If Dato1 <> "" Then sqlcampo = " and " & NombreCampoReal & ">='" & Replace(Dato1, "'", "''") & " 00:00'"
                    Dato3 = InputBox(Dato2 & " intervalo máximo:", "Selección del intervalo", Dato1)

                    Dato3 = TratarFechas(Dato3)
                    If Dato3 <> "" Then sqlcampo = sqlcampo & " and " & NombreCampoReal & "<='" & Replace(Dato3, "'", "''") & " 23:59'"

                ElseIf TipoCampo = "Booleano" Then
                    ' Only these spellings count as yes; anything else, "no" included, searches
                    ' for 'False'.
                    If Dato1 = "s" Or Dato1 = "S" Or Dato1 = "SI" Or Dato1 = "SÍ" Or Dato1 = "Si" Or _
                       Dato1 = "Sí" Or Dato1 = "si" Or Dato1 = "sí" Or Dato1 = "true" Or Dato1 = "True" Then
                        sqlcampo = " and " & NombreCampoReal & " = 'True'"
                    Else
                        sqlcampo = " and " & NombreCampoReal & " = 'False'"
                    End If
                End If


            Next

            ' Added only after the loop, so each call contributes at most one condition.
            SQLWhere2 = SQLWhere2 & sqlcampo
            Dt = Nothing
            cmd = Nothing

        Catch ex As Exception
            e = "Incidencia: " & Err.Number & " " & Err.Description
            AlmacenarERROR("Incidencia-86", e, "FALLO campo busqueda", False)
        End Try
    End Sub

    ''' <summary>
    ''' Turns a comma-decimal number into point-decimal text for SQL: the integer part comes from
    ''' Fix and the fraction is the text after the first comma. "3,75" gives 3 and ".75", so "3.75".
    ''' </summary>
    Function CambiarComaxPunto(nOriginal As String) As String
        Dim punto As String
        Dim e As Long
        Dim indice As Integer

        punto = ""

        If IsNumeric(nOriginal) Then
            e = Fix(nOriginal)
            indice = InStr(nOriginal, ",")
            If indice > 0 Then
                punto = Mid(nOriginal, indice + 1, Len(nOriginal) - indice)
                punto = "." & punto
            End If
            CambiarComaxPunto = e & punto
            ' Fix of "-0,5" is 0, which drops the sign, so it is put back to give "-0.5".
            If e = 0 AndAlso Trim(nOriginal).StartsWith("-") Then CambiarComaxPunto = "-" & CambiarComaxPunto
        Else
            ' Non-numeric input yields "0" through implicit conversion.
            CambiarComaxPunto = 0
        End If
    End Function

    ''' <summary>
    ''' Rows are added by hand, not by binding, so clearing the rows is what empties the grid.
    ''' </summary>
    Private Sub LimpiarGrid()
        fxg_busqueda.Rows.Clear()
        fxg_busqueda.DataSource = Nothing
    End Sub

    Private Sub MostrarFormacion()
        Dim frm As New fFormacion
        frm.MdiParent = FORM_PRINCIPAL
        frm.NuevoCurso()
        frm.Show()
    End Sub

    Private Sub cmd_buscar_Click(sender As Object, e As EventArgs) Handles cmd_buscar.Click
        BuscarRegistros()
    End Sub

    ''' <summary>
    ''' Picking another state reruns the search at once.
    ''' </summary>
    Private Sub cmbEstados_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbEstados.SelectedIndexChanged
        BuscarRegistros()
    End Sub

    Private Sub txt_busqueda0_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_busqueda0.KeyPress
        ' Enter in a filter box runs the search, and Handled stops the text box from processing
        ' the key any further.
        If e.KeyChar = Chr(13) Then
            Call BuscarRegistros()
            e.Handled = True
        End If
    End Sub

    Private Sub txt_busqueda1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_busqueda1.KeyPress
        If e.KeyChar = Chr(13) Then
            Call BuscarRegistros()
            e.Handled = True
        End If
    End Sub

    Private Sub txt_busqueda2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_busqueda2.KeyPress
        If e.KeyChar = Chr(13) Then
            Call BuscarRegistros()
            e.Handled = True
        End If
    End Sub

    Private Sub txt_busqueda3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_busqueda3.KeyPress
        If e.KeyChar = Chr(13) Then
            Call BuscarRegistros()
            e.Handled = True
        End If
    End Sub

    Private Sub txt_busqueda4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_busqueda4.KeyPress
        If e.KeyChar = Chr(13) Then
            Call BuscarRegistros()
            e.Handled = True
        End If

    End Sub

    Private Sub TxtUltimos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtUltimos.KeyPress
        If e.KeyChar = Chr(13) Then
            Call BuscarRegistros()
            e.Handled = True
        End If
    End Sub
    Private Sub cmdNuevo_Click_1(sender As Object, e As EventArgs) Handles cmdNuevo.Click
        MostrarFormacion()
    End Sub

    Private Sub fxg_busqueda_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles fxg_busqueda.CellDoubleClick
        Try
            ' Column 3 holds COD_CURSO. Double-clicking the header gives RowIndex -1, and the
            ' exception this raises is ignored by the empty Catch.
            AbrirFormularioDatos(fxg_busqueda.Rows.Item(e.RowIndex).Cells(3).Value)

        Catch ex As Exception
        End Try
    End Sub
End Class

' Lists, creates and prints incident books for the current contract. CargarGridLibroIncidencias
' fills GridLibroIncidencias from LIBROINCIDENCIAS for L_ncontrato. GuardarLibroIncidencias
' inserts a new book from the form's text boxes, numbered one above the year's highest, then
' reloads the grid and the form. cmdImprimir_Click picks a PDF routine by G_ProvinciaColegio, and
' LibroIncidenciasPDF_BZ reads the selected grid row by column name to fill a PDF template. The
' grid is the shared state, so the columns the load query selects must include every name the PDF
' routine reads.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports ClosedXML
Imports ClosedXML.Excel

Partial Public Class C_LibroIncidencias
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebinds the grid to a fresh DataSet each time it runs, so after a save the new row shows up.
    ''' </summary>
    Private Sub CargarGridLibroIncidencias()
        Try
            ' Sorted by linumero descending, so the highest-numbered book is listed first.
            Dim consulta As String = "SELECT licodigo,linumero,lifecha,lidireccion,liobra,lipromotor,liproyectista,licoordinadorproyecto,liautor,lidirectorobra,lidirectorejecucionmaterial,licoordinador,licontratista,numpagina1,numpagina2 " & _
                                     " FROM LIBROINCIDENCIAS WHERE licontrato=@licontrato order by linumero desc"
            ' Only for the TE and AB prefixes does the query add li_opt_nproyecto,
            ' li_ccolegiadooficial, li_nombre and li_apellidos. For other prefixes the grid has no
            ' such columns.
            Select Case G_ProvinciaColegio_Prefijo
                Case "TE", "AB"
                    consulta = "SELECT licodigo,linumero,lifecha,li_opt_nproyecto," & _
                               "  li_ccolegiadooficial , li_nombre , li_apellidos," & _
                               "lidireccion,liobra,lipromotor,liproyectista,licoordinadorproyecto,liautor,lidirectorobra,lidirectorejecucionmaterial,licoordinador,licontratista,numpagina1,numpagina2 " & _
                               " FROM LIBROINCIDENCIAS WHERE licontrato=@licontrato order by linumero desc"
            End Select

            Dim Adaptador As SqlClient.SqlDataAdapter
            Dim Ds As DataSet
            Adaptador = New SqlClient.SqlDataAdapter
            Ds = New DataSet
            ' The adapter opens and closes cn itself if it is closed, so this method does not need
            ' an open connection.
            Adaptador = New SqlClient.SqlDataAdapter(consulta, cn)
            ' Appending "" turns a Nothing contract number into an empty string, so the parameter
            ' is never left without a value.
            Adaptador.SelectCommand.Parameters.AddWithValue("@licontrato", L_ncontrato & "")
            Adaptador.Fill(Ds)
            With GridLibroIncidencias
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                ' Binding auto-generates one column per selected field, named as in the SQL. The
                ' Columns("...") lookups below depend on those names, and a missing name throws
                ' into the Catch.
                .DataSource = Ds.Tables(0)
                .Columns("licodigo").HeaderText = "Cod."
                .Columns("linumero").HeaderText = "Nº Libro"
                .Columns("lifecha").HeaderText = "Fecha"

                .Columns("lidireccion").HeaderText = "Dirección Obra"
                .Columns("liobra").HeaderText = "Tipo Obra"
                .Columns("lipromotor").HeaderText = "Promotor"
                .Columns("liproyectista").HeaderText = "Proyectista"
                .Columns("licoordinadorproyecto").HeaderText = "Coord. Proyecto"
                .Columns("liautor").HeaderText = "Autor"
                .Columns("lidirectorobra").HeaderText = "Dir. Obra"
                .Columns("lidirectorejecucionmaterial").HeaderText = "Dir. Ejec."
                .Columns("licoordinador").HeaderText = "Coordinador"
                ' The UCase comparison makes the province match case-insensitive. Only CORDOBA
                ' labels the contractor column differently.
                Select Case UCase(G_ProvinciaColegio)
                    Case "CORDOBA"
                        .Columns("licontratista").HeaderText = "Constructor"
                    Case Else
                        .Columns("licontratista").HeaderText = "Contratista"
                End Select

                ' These columns are hidden but stay in each row, and the PDF routine still reads
                ' numpagina1 and numpagina2 from them.
                .Columns("licodigo").Visible = False
                .Columns("numpagina1").Visible = False
                .Columns("numpagina2").Visible = False

            End With

        Catch ex As Exception
            ' Failures are only logged. The grid keeps whatever it showed before.
            AlmacenarERROR("Incidencia-251", ex.Message, "C_LibroIncidencias", False)
        End Try
    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Saves a new book. Reads the form fields, computes the next number, builds either the base
    ''' insert or one extended with optional columns, runs it, then refreshes the grid and the form.
    ''' </summary>
    Private Sub GuardarLibroIncidencias()
        Dim cmd As New SqlClient.SqlCommand
        Dim fechainicio As String
        Dim interlibro As Integer = 0
        Dim consulta As String
        Dim tLectura As DataTable
        Dim Row As DataRow
        Dim cmdS As SqlClient.SqlCommand
        Dim consultaInsert As String
        Dim consultaInsertLIEOpt As String
        Dim ValuesLIEOpt As String

        Try


            fechainicio = TxtFecha.Text

            ' MAX covers every book dated within the year, across all contracts, so numbering runs
            ' per year and not per contract. For example, if the year's highest is 41 the new book
            ' gets 42.
            consulta = "SELECT MAX(linumero) as NUMLIBRO FROM LibroIncidencias" & _
                          " WHERE lifecha between @desde and @hasta"

            cmdS = New SqlClient.SqlCommand(consulta, cn)
            ' The year bounds are sent as dates built from vAnio, which must hold just the year.
            cmdS.Parameters.AddWithValue("@desde", New Date(CInt(vAnio), 1, 1))
            ' Sending both bounds as dates keeps the comparison on dates and not on text.
            cmdS.Parameters.AddWithValue("@hasta", New Date(CInt(vAnio), 12, 31))
            tLectura = New DataTable
            ' ExecuteReader needs cn to be open already, unlike the adapter fill in
            ' CargarGridLibroIncidencias.
            tLectura.Load(cmdS.ExecuteReader)
            tLectura.TableName = "TABLALECTURA"
            ' Starting value for a year with no books: MAX then returns NULL and interlibro stays
            ' 1.
            interlibro = 1

            ' MAX with no GROUP BY always yields exactly one row, whose value is NULL when nothing
            ' matched.
            For Each Row In tLectura.Rows 'reer cada registro de la consulta del Data
                If Not IsDBNull(Row.Item("NUMLIBRO")) Then
                    interlibro = Row.Item("NUMLIBRO") + 1
                End If
            Next
            tLectura = Nothing
            cmdS = Nothing
            ' The book number is joined into the SQL text as an integer literal. All the other
            ' values travel as parameters.
            consultaInsert = "INSERT INTO LibroIncidencias (licontrato,linumero,lifecha,lipromotor,liproyectista,licoordinadorproyecto,lidirectorobra,licontratista,liautor,licodexpediente,lidirectorejecucionmaterial, licoordinador,lidireccion,liobra,numpagina1,numpagina2)" & _
                             "VALUES (@licontrato," & interlibro & ",@lifecha,@lipromotor,@liproyectista," & _
                              "@licoordinadorproyecto,@lidirectorobra,@licontratista,@liautor,@licodexpediente,@lidirectorejecucionmaterial," & _
                              "@licoordinador,@lidireccion,@liobra,@numpagina1,@numpagina2)"
            ' Parameters go onto cmd before the insert text is chosen, so either version of the
            ' text finds them.
            cmd.Parameters.AddWithValue("@licontrato", L_ncontrato)
            ' The date is sent as the text typed in TxtFecha, and the server converts it to the
            ' column's type.
            cmd.Parameters.AddWithValue("@lifecha", fechainicio)
            cmd.Parameters.AddWithValue("@lipromotor", TxtNombrePro.Text)
            cmd.Parameters.AddWithValue("@liproyectista", TxtProyectista.Text)
            cmd.Parameters.AddWithValue("@licoordinadorproyecto", TxtCoord.Text)
            cmd.Parameters.AddWithValue("@lidirectorobra", TxtDirectorObra.Text)
            cmd.Parameters.AddWithValue("@licontratista", TxtContratista.Text)
            cmd.Parameters.AddWithValue("@liautor", TxtAutor.Text)
            cmd.Parameters.AddWithValue("@licodexpediente", TxtContrato.Text)
            cmd.Parameters.AddWithValue("@lidirectorejecucionmaterial", TxtDirectorEjecucion.Text)
            cmd.Parameters.AddWithValue("@licoordinador", TxtCoordinador.Text)
            cmd.Parameters.AddWithValue("@lidireccion", TxtEmplazamiento.Text)
            cmd.Parameters.AddWithValue("@liobra", TxtTipoObra.Text)
            cmd.Parameters.AddWithValue("@numpagina1", Me.txtBZpag1.Text)
            cmd.Parameters.AddWithValue("@numpagina2", Me.txtBZpag2.Text)

            ' The extended insert is built only when a project number was typed. Its column and
            ' value lists are left unclosed so optional fields can be appended, and both are
            ' closed further down.
            If Me.txtLIEproyecto.Text <> "" Then
                consultaInsertLIEOpt = "INSERT INTO LibroIncidencias (licontrato,linumero,lifecha,lipromotor,liproyectista,licoordinadorproyecto,lidirectorobra,licontratista,liautor,licodexpediente,lidirectorejecucionmaterial, licoordinador,lidireccion,liobra,numpagina1,numpagina2"
                ValuesLIEOpt = " VALUES (@licontrato," & interlibro & ",@lifecha,@lipromotor,@liproyectista," & _
                              "@licoordinadorproyecto,@lidirectorobra,@licontratista,@liautor,@licodexpediente,@lidirectorejecucionmaterial," & _
                              "@licoordinador,@lidireccion,@liobra,@numpagina1,@numpagina2"

                ' Each optional column is appended to both lists in the same step, which keeps
                ' columns and values in matching order.
                consultaInsertLIEOpt += ",li_opt_nproyecto"
                ValuesLIEOpt += ",@li_opt_nproyecto"
                cmd.Parameters.AddWithValue("@li_opt_nproyecto", Me.txtLIEproyecto.Text)
                ' Without objLIE, only li_opt_nproyecto is added to the base columns.
                If Not IsNothing(Me.objLIE) Then
                    ' A colegiado field is added only when it is not DBNull. A skipped field is
                    ' simply absent from the insert, so the column takes its default.
                    If Not IsDBNull(Me.objLIE.colegiado.n_colegiado) Then
                        consultaInsertLIEOpt += ",li_ccolegiadooficial "
                        ValuesLIEOpt += ",@li_ccolegiadooficial"
                        ' Appending "" turns a Nothing value into an empty string.
                        cmd.Parameters.AddWithValue("@li_ccolegiadooficial", Me.objLIE.colegiado.n_colegiado & "")
                    End If
                    If Not IsDBNull(Me.objLIE.colegiado.nombre) Then
                        consultaInsertLIEOpt += ",li_nombre"
                        ValuesLIEOpt += ",@li_nombre"
                        cmd.Parameters.AddWithValue("@li_nombre", Me.objLIE.colegiado.nombre & "")
                    End If
                    If Not IsDBNull(Me.objLIE.colegiado.apellidos) Then
                        consultaInsertLIEOpt += ",li_apellidos"
                        ValuesLIEOpt += ",@li_apellidos"
                        cmd.Parameters.AddWithValue("@li_apellidos", Me.objLIE.colegiado.apellidos & "")
                    End If
                    If Not IsDBNull(Me.objLIE.colegiado.nif) Then
                        consultaInsertLIEOpt += ",li_dni"
                        ValuesLIEOpt += ",@li_dni"
                        cmd.Parameters.AddWithValue("@li_dni", Me.objLIE.colegiado.nif & "")
                    End If
                    ' The export contract number is written as a literal, and only when it is
                    ' numeric and above zero. For example, 57 appends ",57" to the values list.
                    If IsNumeric(Me.L_cncontratoexportacion) AndAlso Me.L_cncontratoexportacion > 0 Then
                        consultaInsertLIEOpt += ",li_ncontratoDigital"
                        ValuesLIEOpt += "," & CStr(Me.L_cncontratoexportacion)
                    End If

                End If
                'cerramos las dos vares guardadas
                consultaInsertLIEOpt += ") "
                ' Both lists are closed here whether or not objLIE added columns.
                ValuesLIEOpt += ") "

                ' The extended text replaces the base insert, but it reuses the same number and
                ' base parameters.
                consultaInsert = consultaInsertLIEOpt + ValuesLIEOpt
            End If
            cmd.Connection = cn
            ' Runs whichever insert text was chosen above.
            cmd.CommandText = consultaInsert
            cmd.ExecuteNonQuery()
            LblMensajes.Visible = True
            LblMensajes.Text = "LIBRO CREADO CORRECTAMENTE"
            ' Reloading the grid shows the new book. CargarFormulario then refreshes the rest of
            ' the form.
            CargarGridLibroIncidencias()
            CargarFormulario()

        Catch ex As Exception
            ' On any failure nothing after the failing step runs. The user sees the message and
            ' the error is logged.
            MsgBox("INCIDENCIA AL GENERAR EL LIBRO" + vbNewLine + ex.Message, MsgBoxStyle.Critical)
            AlmacenarERROR("Incidencia-250", ex.Message, "C_LibroIncidencias", False)
        End Try

    End Sub

    ''' <summary>
    ''' Chooses the PDF layout by province, ignoring case. Any province not listed falls back to
    ''' LibroIncidenciasPDF.
    ''' </summary>
    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        Select Case UCase(G_ProvinciaColegio)
            Case "BADAJOZ" : LibroIncidenciasPDF_BZ()
            Case "BURGOS" : LibroIncidenciasPDF_BU()
            Case "CORDOBA" : LibroIncidenciasPDF_CO()
            Case Else : LibroIncidenciasPDF()
        End Select

    End Sub
    ''' <summary>
    ''' Builds the PDF for the book in the selected grid row and opens it. Values are copied from
    ''' the grid, not re-read from the database, so they match what the grid last loaded.
    ''' </summary>
    Private Sub LibroIncidenciasPDF_BZ()
        Dim Promotor As String = ""
        Dim TipoObra As String = ""
        Dim DireccionExacta As String = ""
        Dim Proyectista As String = ""
        Dim CoordinadorProyecto As String = ""
        Dim AutorSeguridad As String = ""
        Dim DirectorObra As String = ""
        Dim DirectorEjec As String = ""
        Dim Coordinador As String = ""
        Dim Contratista As String = ""
        Dim Fecha As String = ""

        Dim Titulo2 As String
        Dim Titulo3 As String
        Dim Titulo4 As String
        Dim Titulo5 As String
        Dim Titulo6 As String
        Dim Titulo7 As String
        Dim Titulo8 As String
        Dim Titulo9 As String
        Dim Titulo10 As String
        Dim Titulo11 As String
        Dim Titulo12 As String
        Dim Titulo13 As String
        Dim Titulo14 As String
        Dim Titulo15 As String
        Dim Titulo16 As String
        Dim Titulo17 As String
        Dim Titulo18 As String
        Dim Titulo19 As String
        Dim Titulo20 As String
        Dim Titulo21 As String

        Dim fila As Long
        Dim TipoReport As String
        Dim pdfTemporal As String
        Dim pdfDST As String
        Dim reader As PdfReader
        Dim stamper As PdfStamper
        Dim form As AcroFields
        Dim fechawrite As String
        Dim numpagina1 As String
        Dim numpagina2 As String
        Dim texto1 As String
        Dim texto2 As String

        ' With an empty grid, nothing is generated and no message is shown.
        If Me.GridLibroIncidencias.RowCount > 0 Then
            Try

                ' Uses the row of the first selected cell. If no cell is selected, the indexer
                ' throws and the Catch below logs it.
                fila = Me.GridLibroIncidencias.SelectedCells.Item(0).RowIndex

                ' The header line joins the book number from the grid with the expediente text
                ' currently in TxtContrato.
                Titulo2 = "LIBRO Nº " & Me.GridLibroIncidencias.Rows(fila).Cells("linumero").Value & "          EXPEDIENTE: " & Me.TxtContrato.Text
                Titulo3 = "LIBRO DE INCIDENCIAS"


                Titulo7 = "en el control y seguimiento del plan de seguridad"
                Titulo15 = "y salud en obras de construcción"

                Titulo8 = "DIRECCIÓN EXACTA DE LAS OBRAS:"
                ' Each value is copied only when the cell is not DBNull. Otherwise it keeps the ""
                ' it was given when declared.
                If Not IsDBNull(Me.GridLibroIncidencias.Rows(fila).Cells("lidireccion").Value) Then
                    DireccionExacta = Me.GridLibroIncidencias.Rows(fila).Cells("lidireccion").Value
                End If

                Titulo9 = "PROMOTOR:"
                If Not IsDBNull(Me.GridLibroIncidencias.Rows(fila).Cells("lipromotor").Value) Then
                    Promotor = Me.GridLibroIncidencias.Rows(fila).Cells("lipromotor").Value
                End If

                Titulo10 = "TIPO DE OBRA:"
                If Not IsDBNull(Me.GridLibroIncidencias.Rows(fila).Cells("liobra").Value) Then
                    TipoObra = Me.GridLibroIncidencias.Rows(fila).Cells("liobra").Value
                End If

                Titulo4 = "PROYECTISTA/S:"
                If Not IsDBNull(Me.GridLibroIncidencias.Rows(fila).Cells("liproyectista").Value) Then
                    Proyectista = Me.GridLibroIncidencias.Rows(fila).Cells("liproyectista").Value
                End If

                Titulo5 = "COORDINADORES DE SEGURIDAD Y SALUD EN LA ELABORACIÓN DEL PROYECTO:"
                If Not IsDBNull(Me.GridLibroIncidencias.Rows(fila).Cells("licoordinadorproyecto").Value) Then
                    CoordinadorProyecto = Me.GridLibroIncidencias.Rows(fila).Cells("licoordinadorproyecto").Value
                End If

                Titulo6 = "AUTORES DEL ESTUDIO O ESTUDIO BÁSICO DE SEGURIDAD Y SALUD:"

                If Not IsDBNull(Me.GridLibroIncidencias.Rows(fila).Cells("liautor").Value) Then
                    AutorSeguridad = Me.GridLibroIncidencias.Rows(fila).Cells("liautor").Value
                End If

                Titulo11 = "DIRECCIÓN FACULTATIVA:"
                Titulo12 = "Director/es de obra:"
                If Not IsDBNull(Me.GridLibroIncidencias.Rows(fila).Cells("lidirectorobra").Value) Then
                    DirectorObra = Me.GridLibroIncidencias.Rows(fila).Cells("lidirectorobra").Value
                End If

                Titulo13 = "Director/es de ejecución material:"
                If Not IsDBNull(Me.GridLibroIncidencias.Rows(fila).Cells("lidirectorejecucionmaterial").Value) Then
                    DirectorEjec = Me.GridLibroIncidencias.Rows(fila).Cells("lidirectorejecucionmaterial").Value
                End If

                Titulo14 = "Coordinador/es de seguridad y salud durante la ejecución:"
                If Not IsDBNull(Me.GridLibroIncidencias.Rows(fila).Cells("licoordinador").Value) Then
                    Coordinador = Me.GridLibroIncidencias.Rows(fila).Cells("licoordinador").Value
                End If
                Titulo16 = "CONTRATISTA TITULAR DEL PLAN DE SEGURIDAD Y SALUD(nombre/s y dirección/es)"
                If Not IsDBNull(Me.GridLibroIncidencias.Rows(fila).Cells("licontratista").Value) Then
                    Contratista = Me.GridLibroIncidencias.Rows(fila).Cells("licontratista").Value
                End If
                Titulo17 = "FECHA: "
                If Not IsDBNull(Me.GridLibroIncidencias.Rows(fila).Cells("lifecha").Value) Then
                    Fecha = Me.GridLibroIncidencias.Rows(fila).Cells("lifecha").Value
                End If

                Titulo19 = "COLEGIO PROFESIONAL:"
                Titulo20 = G_NombreColegio
                Titulo21 = "OFICINA DE SUPERVISIÓN DE PROYECTOS:"
                Titulo18 = "(u Órgano equivalente)"
                texto1 = "Recibí"
                texto2 = "Sello y Firma"
                ' ToShortDateString is late-bound here and formats the date with the current
                ' culture's short date pattern.
                fechawrite = Me.GridLibroIncidencias.Rows(fila).Cells("lifecha").Value.ToShortDateString
                If Not IsDBNull(Me.GridLibroIncidencias.Rows(fila).Cells("numpagina1").Value) Then
                    numpagina1 = Me.GridLibroIncidencias.Rows(fila).Cells("numpagina1").Value
                End If
                If Not IsDBNull(Me.GridLibroIncidencias.Rows(fila).Cells("numpagina2").Value) Then
                    numpagina2 = Me.GridLibroIncidencias.Rows(fila).Cells("numpagina2").Value
                End If

                ' The template must contain AcroFields named Text10 to Text22 for the values below
                ' to appear.
                TipoReport = G_PathReportsNET + "librodeincidencias.pdf"

                ' Each print writes to a new temporary file, so earlier outputs are not
                ' overwritten.
                pdfTemporal = NuevoFicheroTemporal("pdf")
                pdfDST = pdfTemporal

                reader = New PdfReader(TipoReport)
                ' The stamper copies the template into the new file. The FileStream is only
                ' finished when the stamper is closed.
                stamper = New PdfStamper(reader, New System.IO.FileStream(pdfDST, IO.FileMode.Create))
                form = stamper.AcroFields

                ' Each call fills one template field by name. A name the template lacks is skipped
                ' without an exception.
                form.SetField("Text10", Titulo2)
                form.SetField("Text11", Promotor)
                form.SetField("Text12", TipoObra)
                form.SetField("Text13", DireccionExacta)
                form.SetField("Text14", DirectorObra)
                form.SetField("Text15", DirectorEjec)
                form.SetField("Text16", Coordinador)
                form.SetField("Text17", Contratista)
                form.SetField("Text18", Proyectista)
                form.SetField("Text19", CoordinadorProyecto)

                form.SetField("Text20", fechawrite)
                form.SetField("Text21", numpagina1)
                form.SetField("Text22", numpagina2)

                ' Flattening turns the fields into fixed page content, so the printed book cannot
                ' be edited as a form.
                stamper.FormFlattening = True
                stamper.Close()
                ' Opens the finished file with the system's default PDF viewer. This must come
                ' after Close, or the file would be incomplete.
                Process.Start(pdfTemporal)

            Catch ex As Exception
                ' Errors here are logged without any message to the user.
                AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - OficioAytoPDF", False)
            End Try
        End If
    End Sub

End Class

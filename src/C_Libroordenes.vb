' Windows form that lists, creates, deletes and prints the order books (LibroOrdenes rows) of one
' contract. The caller fills formcontratos, L_ncontrato and the other public fields before showing
' it. Load first sets province-specific visibility from G_ProvinciaColegio. CargarFormulario then
' copies contract data into the text boxes and previews the next book number, and
' CargarGridLibroOrdenes binds the contract's books to the grid. Creating a book inserts a row
' numbered one past the year's maximum and then reloads both. Printing reads the grid's selected
' row and writes a temporary PDF, whose layout depends on the province. All queries share the
' global connection cn, which must already be open.
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO

Public Class C_LibroOrdenes

    ''' <summary>
    ''' Source of contract data: CargarFormulario reads its text boxes and GridColegiados, and the
    ''' PDF routines read FechaContrato, so it must hold the contract's data before this form loads.
    ''' </summary>
    Public formcontratos As New fCONTRATOS
    ''' <summary>
    ''' Contract key. It filters the grid, is stored in locontrato on insert, feeds
    ''' F_PROPIETARIOS_CONTRATO, and is handed to frmOptimiza.
    ''' </summary>
    Public L_ncontrato As String
    ''' <summary>
    ''' Read only while saving an electronic-book request. A value above zero is written straight
    ''' into the VALUES list for lO_ncontratoDigital; zero leaves that column out.
    ''' </summary>
    Public L_cncontratoexportacion As Long
    ''' <summary>
    ''' Read by GuardarLibroOrdenes only when txtLOEproyecto has text; its colegiado fields become
    ''' optional columns. Button1_Click declares a local of the same name, so that handler leaves
    ''' this field as it is.
    ''' </summary>
    Public objLOE As OptimizaLIE ' objeto para libro de ordenes electrónico

    ''' <summary>
    ''' Year captured when the form is built. Both numbering queries turn it back into an integer to
    ''' bound 1 January to 31 December, so a form left open past New Year keeps numbering against
    ''' the old year.
    ''' </summary>
    Dim vAnio As String = Year(Now)
    ''' <summary>
    ''' Embedded CP1252 Arial loaded from the reports folder while the form is constructed; if the
    ''' file cannot be read, CreateFont throws and the form is never created.
    ''' </summary>
    Dim fuente_arial As BaseFont = BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", BaseFont.CP1252, BaseFont.EMBEDDED)
    Dim ColorNegro As BaseColor = BaseColor.BLACK
    Dim Arial_10 As Font = New Font(fuente_arial, 10, Me.Font.Italic, ColorNegro)
    Dim Arial_12 As Font = New Font(fuente_arial, 12, Me.Font.Italic, ColorNegro)
    ''' <summary>
    ''' Bold sizes 12, 15 and 18 are used by LibroOrdenesPDF for field labels, the book-number line
    ''' and the title respectively.
    ''' </summary>
    Dim Arial_12b As Font = New Font(fuente_arial, 12, iTextSharp.text.Font.BOLD, ColorNegro)
    Dim Arial_15b As Font = New Font(fuente_arial, 15, iTextSharp.text.Font.BOLD, ColorNegro)
    Dim Arial_18b As Font = New Font(fuente_arial, 18, iTextSharp.text.Font.BOLD, ColorNegro)

    ''' <summary>
    ''' Puts the cursor in TxtTipoObra on every activation, including when the frmOptimiza dialog
    ''' closes.
    ''' </summary>
    Private Sub C_LibroOrdenes_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        TxtTipoObra.Focus()
    End Sub

    ''' <summary>
    ''' Resets the Badajoz-only controls first, so every other province saves "0" in numpagina1 and
    ''' numpagina2, because GuardarLibroOrdenes always sends both boxes. It then loads the text
    ''' boxes and the grid.
    ''' </summary>
    Private Sub C_LibroOrdenes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '
        'configuraciones visibilidad comunes
        '
        LblMensajes.Visible = False
        txtBADAJOZ_directorejecucion.Visible = False
        ' Fixed position applied for every province; the box only becomes visible in the BADAJOZ
        ' case below.
        txtBADAJOZ_directorejecucion.Location = New Point(468, 247)
        lblBZ.Visible = False
        txtBZpag1.Visible = False
        txtBZpag2.Visible = False
        txtBZpag1.Text = "0"
        txtBZpag2.Text = "0"
        '
        'configuraciones visibilidad comunes por provincia
        '
        Select Case UCase(G_ProvinciaColegio)
            'CASO DE BADAJOZ
            Case Is = "BADAJOZ"
                ' Province names are compared upper-cased, so the stored casing of
                ' G_ProvinciaColegio does not matter.
                txtBADAJOZ_directorejecucion.Visible = True
                Label1.Visible = False
                lblBZ.Visible = True
                txtBZpag1.Visible = True
                txtBZpag2.Visible = True
            Case Is = "CORDOBA"
                ' Only the screen label changes here; the grid header and the label-printing route
                ' make the matching Cordoba changes separately.
                lblproyectista.Text = "CONSTRUCTOR"
            Case "TENERIFE", "ALBACETE"
                ' This panel keys on the full province name, but the grid's extra electronic-book
                ' columns key on the prefixes TE and AB, so both globals must agree for panel and
                ' columns to appear together.
                panelOptimiza.Visible = True
        End Select

        CargarFormulario()
        CargarGridLibroOrdenes()
    End Sub

    ''' <summary>
    ''' Fills the entry boxes for a new book. Any exception is logged and swallowed, so the form
    ''' still opens with whatever boxes were filled before the failure.
    ''' </summary>
    Private Sub CargarFormulario()
        Try
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ''''' *-*-*-*-*-*-*-* CARGAMOS DATOS *-*-*-*-*-*-*-*
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            Dim TXTCOORDINADOR, cargo, InfoColegiado As String
            InfoColegiado = ""

            Dim EMPLAZ As String = ""
            Dim Separador As String = ""

            Dim strSQL As String = "" 'sentencia
            Dim dt As New DataTable
            Dim comando As SqlCommand

            'GENERAMOS EL NÚMERO DE LIBRO DE ORDENES
            strSQL = "select max(lonumero) as numlibro from LibroOrdenes where lofecha between @desde and @hasta"
            ' This shows the number the next book would get: the year's maximum plus one. When no
            ' book exists yet that year, TxtNumLibro keeps whatever text it had. The year bounds
            ' are passed as dates, so the server's date format does not matter.
            comando = New SqlCommand(strSQL, cn)
            comando.Parameters.AddWithValue("@desde", New Date(CInt(vAnio), 1, 1))
            comando.Parameters.AddWithValue("@hasta", New Date(CInt(vAnio), 12, 31))
            dt = New DataTable
            dt.Load(comando.ExecuteReader)
            dt.TableName = "TABLALECTURA"
            For Each dr As DataRow In dt.Rows
                ' Shows the year's highest number plus one, e.g. a maximum of 41 displays 42. The
                ' query has no contract filter, so numbering is shared by every contract in the
                ' year.
                If Not IsDBNull(dr.Item("numlibro")) Then TxtNumLibro.Text = dr.Item("numlibro") + 1
            Next
            dt = Nothing
            comando = Nothing

            'CARGA DATOS DE FORMCONTRATOS
            TxtContrato.Text = formcontratos.CodExpediente.Text
            ' The contract, visado and date boxes are display only; GuardarLibroOrdenes stores
            ' L_ncontrato and recomputes today's date itself.
            TxtVisado.Text = formcontratos.CodVisado.Text

            TxtFecha.Text = Format(Date.Today, "dd/MM/yyyy")

            ' Parts are joined with single spaces even when empty. For example, via "Calle", name
            ' "Mayor", number "5", no portal, stair, floor or door, municipality "Villa", postcode
            ' "10001" and province "Prov" give "Calle Mayor 5     Villa (10001) Prov", with five
            ' spaces after the 5.
            Dim emplazamiento As String = formcontratos.CnewVia.Text + " " + formcontratos.CnewDireccion.Text + " " + formcontratos.CnewNumero.Text + " " + formcontratos.CnewPortal.Text + " " + _
                                          formcontratos.CnewEscalera.Text + " " + formcontratos.CnewPiso.Text + " " + formcontratos.CnewPuerta.Text + " " + formcontratos.Municipio.Text + " (" + formcontratos.CodPos.Text + ") " + _
                                          formcontratos.Provincia.Text
            ' For the CO prefix the postcode is dropped and the province goes inside the
            ' parentheses instead of at the end.
            Select Case UCase(G_ProvinciaColegio_Prefijo)
                Case "CO"
                    emplazamiento = formcontratos.CnewVia.Text + " " + formcontratos.CnewDireccion.Text + " " + formcontratos.CnewNumero.Text + " " + formcontratos.CnewPortal.Text + " " + _
                                              formcontratos.CnewEscalera.Text + " " + formcontratos.CnewPiso.Text + " " + formcontratos.CnewPuerta.Text + " " + formcontratos.Municipio.Text + " (" + formcontratos.Provincia.Text + ") "
            End Select
            TxtEmplazamiento.Text = emplazamiento

            ' Owner names come from F_PROPIETARIOS_CONTRATO keyed on the contract, not from
            ' formcontratos.
            TxtNombrePro.Text = F_PROPIETARIOS_CONTRATO(L_ncontrato)
            TxtTipoObra.Text = formcontratos.ClaseTrabajo.Text
            ' Provisional value; it is replaced below by the colegiados list once the loop has
            ' run.
            TxtDirectorObra.Text = formcontratos.AutorArquitecto.Text

            Separador = ""
            ' Builds one line from every GridColegiados row: cell 2 is the name, and cell 0 goes
            ' to TitulacionColegiado for a title shown in parentheses. Entries are joined with " y
            ' ". Rows (NAME1, title T) and (NAME2, no title) give "NAME1 (T) y NAME2".
            If formcontratos.GridColegiados.Rows.Count > 0 Then
                ' The loop counts from 1, so rows are read at i - 1.
                For i = 1 To formcontratos.GridColegiados.Rows.Count

                    cargo = TitulacionColegiado(Trim(formcontratos.GridColegiados.Rows(i - 1).Cells(0).Value))
                    If cargo <> "" Then
                        TXTCOORDINADOR = TXTCOORDINADOR & Separador & Trim(formcontratos.GridColegiados.Rows(i - 1).Cells(2).Value) + " (" + cargo + ")"
                        Separador = " y "
                    Else
                        TXTCOORDINADOR = TXTCOORDINADOR & Separador & Trim(formcontratos.GridColegiados.Rows(i - 1).Cells(2).Value)
                        Separador = " y "
                    End If
                Next
            End If

            ' With an empty grid TXTCOORDINADOR is never assigned, and setting Text to Nothing
            ' leaves the box empty.
            TxtDirectorObra.Text = TXTCOORDINADOR

        Catch ex As Exception
            ' Failures are only logged; the user sees no message and the boxes keep their partial
            ' contents.
            AlmacenarERROR("Incidencia-XX", ex.Message, "C_LibroIncidencias", False)
        End Try
    End Sub

    ''' <summary>
    ''' Binds every book of the contract to the grid, highest number first. Printing and deleting
    ''' read cells by these column names, so the SELECT list and the header code below must stay in
    ''' step.
    ''' </summary>
    Private Sub CargarGridLibroOrdenes()
        Try
            Dim strselect As String
            'Indicamos la consulta sql
            strselect = "SELECT locodigo,lonumero,lofecha,loobra,lodireccion,lopromotor,locontratista,lodirectorobra,locoordinador,locolaborador,lodelegado,loresponsable,numpagina1,numpagina2 FROM LibroOrdenes WHERE locontrato=@locontrato order by lonumero desc"
            Select Case G_ProvinciaColegio_Prefijo
                Case "TE", "AB"
                    ' TE and AB also pull the electronic-request columns, so those columns show
                    ' only for those prefixes.
                    strselect = "SELECT locodigo,lonumero,lofecha,lo_opt_nproyecto, " & _
                                " lo_ccolegiadooficial , lo_nombre , lo_apellidos," & _
                                "loobra,lodireccion,lopromotor,locontratista,lodirectorobra,locoordinador,locolaborador,lodelegado,loresponsable,numpagina1,numpagina2 " & _
                                " FROM LibroOrdenes WHERE locontrato=@locontrato order by lonumero desc"
            End Select

            Dim da As New SqlDataAdapter
            Dim dt As New DataSet

            da = New SqlDataAdapter(strselect, cn)
            ' A Nothing contract is sent as an empty string, because a null parameter value would
            ' be reported as missing. The grid then lists only books whose locontrato is empty.
            da.SelectCommand.Parameters.AddWithValue("@locontrato", If(L_ncontrato, ""))
            da.Fill(dt)
            With GridLibroOrdenes
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                ' Columns are generated on binding, so the headers can only be renamed after
                ' DataSource is set. A name absent from the SELECT throws, and the Catch below
                ' then skips the remaining headers.
                .DataSource = dt.Tables(0)
                .Columns("locodigo").HeaderText = "Cod."
                .Columns("lonumero").HeaderText = "Nº Libro"
                .Columns("lofecha").HeaderText = "Fecha"
                .Columns("loobra").HeaderText = "Tipo Obra"
                .Columns("lodireccion").HeaderText = "Dirección Obra"
                .Columns("lopromotor").HeaderText = "Promotor"
                Select Case UCase(G_ProvinciaColegio)
                    Case Is = "CORDOBA"
                        .Columns("locontratista").HeaderText = "Constructor"
                    Case Else
                        .Columns("locontratista").HeaderText = "Contratista"
                End Select

                .Columns("lodirectorobra").HeaderText = "Director Obra"
                .Columns("locoordinador").HeaderText = "Coordinador"
                .Columns("locolaborador").HeaderText = "Colaborador"
                .Columns("lodelegado").HeaderText = "Delegado"
                .Columns("loresponsable").HeaderText = "Responsable"
                ' Hidden columns stay in each row's cells: deletion reads locodigo, and the
                ' Badajoz print reads both page numbers.
                .Columns("locodigo").Visible = False
                .Columns("numpagina1").Visible = False
                .Columns("numpagina2").Visible = False
            End With
        Catch ex As Exception
            AlmacenarERROR("Incidencia-252", ex.Message, "C_Libroordenes", False)
        End Try
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        ' Creates the book at once, with no confirmation, from whatever the boxes hold now.
        GuardarLibroOrdenes()
    End Sub

    ''' <summary>
    ''' Computes the next yearly number and inserts one LibroOrdenes row from the text boxes. With
    ''' an electronic-book project it rebuilds the statement with extra columns. On success it
    ''' reloads grid and form, which also moves the TxtNumLibro preview on; on failure it shows an
    ''' error message and logs the exception.
    ''' </summary>
    Private Sub GuardarLibroOrdenes()
        Dim FechaI As String
        Dim strSQL As String 'sentencia
        Dim comando2 As New SqlCommand
        Dim comando As SqlCommand
        Dim dt As DataTable
        Dim NumLibro As Integer = 0
        Dim sSql2 As String
        Dim sSQLI As String
        Try
            ' The date is sent as day/month/year text, unlike the date-typed bounds of the number
            ' query below.
            FechaI = Format(Date.Today, "dd/MM/yyyy")

            'AÑO
            strSQL = "SELECT MAX(lonumero) as NUMLIBRO FROM LibroOrdenes WHERE lofecha between @desde and @hasta"
            comando = New SqlCommand(strSQL, cn)
            comando.Parameters.AddWithValue("@desde", New Date(CInt(vAnio), 1, 1))
            comando.Parameters.AddWithValue("@hasta", New Date(CInt(vAnio), 12, 31))
            dt = New DataTable
            dt.Load(comando.ExecuteReader)
            dt.TableName = "TABLALECTURA"
            ' Starts at 1, so the first book of a year is number 1; a year maximum of 7 gives 8.
            ' The maximum is taken over all contracts.
            NumLibro = 1
            For Each dr As DataRow In dt.Rows
                If Not IsDBNull(dr.Item("NUMLIBRO")) Then NumLibro = dr.Item("NUMLIBRO") + 1
            Next

            dt = Nothing
            comando = Nothing

            'insert tradicional
            sSQLI = "INSERT INTO LibroOrdenes (locontrato,lonumero,lofecha,loobra,lodireccion,lopromotor,locontratista,lodirectorobra,locoordinador,locolaborador,lodelegado,loresponsable,numpagina1,numpagina2)VALUES ("
            ' The number is written into the statement as a literal integer; all other values are
            ' parameters.
            sSQLI = sSQLI & "@locontrato," & NumLibro & ",@lofecha,@loobra,@lodireccion,@lopromotor,@locontratista,"
            sSQLI = sSQLI & "@lodirectorobra,@locoordinador,@locolaborador,@lodelegado,"
            sSQLI = sSQLI & "@loresponsable,@numpagina1,@numpagina2)"
            ' Parameters are added before the statement shape is decided. Both shapes use these
            ' same names, and the electronic branch only adds more.
            comando2.Parameters.AddWithValue("@locontrato", L_ncontrato)
            comando2.Parameters.AddWithValue("@lofecha", FechaI)
            comando2.Parameters.AddWithValue("@loobra", TxtTipoObra.Text)
            comando2.Parameters.AddWithValue("@lodireccion", TxtEmplazamiento.Text)
            comando2.Parameters.AddWithValue("@lopromotor", TxtNombrePro.Text)
            comando2.Parameters.AddWithValue("@locontratista", TxtContratista.Text)
            comando2.Parameters.AddWithValue("@lodirectorobra", TxtDirectorObra.Text)
            comando2.Parameters.AddWithValue("@locoordinador", TxtCoordinador.Text)
            comando2.Parameters.AddWithValue("@locolaborador", TxtColaboradores.Text)
            comando2.Parameters.AddWithValue("@lodelegado", TxtDelegado.Text)
            comando2.Parameters.AddWithValue("@loresponsable", TxtResponsable.Text)
            ' Always sent; outside Badajoz these hold the "0" set in Load.
            comando2.Parameters.AddWithValue("@numpagina1", txtBZpag1.Text)
            comando2.Parameters.AddWithValue("@numpagina2", txtBZpag2.Text)

            ' Electronic request: sSql2 collects the column list and sSQLI restarts as a separate
            ' VALUES list, replacing the plain insert text built above. Each optional column is
            ' appended to both in the same order so names and values stay aligned.
            If txtLOEproyecto.Text <> "" Then ' solicitud libro electrónico
                sSql2 = "INSERT INTO LibroOrdenes (locontrato,lonumero,lofecha,loobra,lodireccion,lopromotor,locontratista,lodirectorobra,locoordinador,locolaborador,lodelegado,loresponsable,numpagina1,numpagina2"
                sSQLI = " VALUES (@locontrato," & NumLibro & ",@lofecha,@loobra,@lodireccion,@lopromotor,@locontratista,"
                sSQLI = sSQLI & "@lodirectorobra,@locoordinador,@locolaborador,@lodelegado,"
                sSQLI = sSQLI & "@loresponsable,@numpagina1,@numpagina2"
                'proyecto optimiza
                sSql2 = sSql2 & ",lO_opt_nproyecto"
                sSQLI = sSQLI & ",@lo_opt_nproyecto"
                ' The project number is always stored in this branch, even when objLOE is Nothing.
                comando2.Parameters.AddWithValue("@lo_opt_nproyecto", txtLOEproyecto.Text)
                'solicitante colegiado
                If Not objLOE Is Nothing Then
                    'numero colegiado
                    If Not IsDBNull(objLOE.colegiado.n_colegiado) Then
                        ' Each colegiado field adds its column only when it is not DBNull.
                        ' Prefixing "" turns the value into a string, so Nothing is stored as an
                        ' empty string.
                        sSql2 = sSql2 & ",lO_ccolegiadooficial "
                        sSQLI = sSQLI & ",@lo_ccolegiadooficial"
                        comando2.Parameters.AddWithValue("@lo_ccolegiadooficial", "" & objLOE.colegiado.n_colegiado)
                    End If
                    'nombre
                    If Not IsDBNull(objLOE.colegiado.nombre) Then
                        sSql2 = sSql2 & ",lO_nombre"
                        sSQLI = sSQLI & ",@lo_nombre"
                        comando2.Parameters.AddWithValue("@lo_nombre", "" & objLOE.colegiado.nombre)
                    End If
                    'apellidos
                    If Not IsDBNull(objLOE.colegiado.apellidos) Then
                        sSql2 = sSql2 & ",lO_apellidos"
                        sSQLI = sSQLI & ",@lo_apellidos"
                        comando2.Parameters.AddWithValue("@lo_apellidos", "" & objLOE.colegiado.apellidos)
                    End If
                    'DNI
                    If Not IsDBNull(objLOE.colegiado.nif) Then
                        sSql2 = sSql2 & ",lO_dni"
                        sSQLI = sSQLI & ",@lo_dni"
                        comando2.Parameters.AddWithValue("@lo_dni", "" & objLOE.colegiado.nif)
                    End If
                    'ncontratodigital
                    If IsNumeric(L_cncontratoexportacion) AndAlso L_cncontratoexportacion > 0 Then
                        ' Written as a literal, not a parameter, so it appears only in the VALUES
                        ' text.
                        sSql2 = sSql2 & ",lO_ncontratoDigital"
                        sSQLI = sSQLI & "," & L_cncontratoexportacion
                    End If
                End If
                sSql2 = sSql2 & ") "
                sSQLI = sSQLI & ") "
                ' Joins both halves. Example with project, colegiado number and name only: "INSERT
                ' INTO LibroOrdenes (...,numpagina2,lO_opt_nproyecto,lO_ccolegiadooficial
                ' ,lO_nombre)  VALUES
                ' (@locontrato,8,...,@numpagina2,@lo_opt_nproyecto,@lo_ccolegiadooficial,@lo_nombre)
                ' ".
                sSQLI = sSql2 & sSQLI
            End If

            ' comando2 was created without a connection, so the shared one is attached here; it is
            ' already open, since the MAX query above used it.
            comando2.Connection = cn
            comando2.CommandText = sSQLI
            comando2.ExecuteNonQuery()
            LblMensajes.Visible = True
            LblMensajes.Text = "LIBRO CREADO CORRECTAMENTE"
            ' Grid first, then form, so the new row is listed and TxtNumLibro shows the number
            ' after the one just used.
            CargarGridLibroOrdenes()
            CargarFormulario()
            Exit Sub
        Catch ex As Exception
            LblMensajes.Visible = True
            LblMensajes.Text = "ERROR AL CREAR EL LIBRO"
            AlmacenarERROR("Incidencia-XX", ex.Message, "C_LibroOrdenes", False)
            Exit Sub
        End Try

    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        ' Chooses the print format by province; every route prints the grid's selected row.
        Select Case UCase(G_ProvinciaColegio)
            Case Is = "BADAJOZ"
                LibroOrdenesPDF_Badajoz()
            Case Is = "CORDOBA"
                LibroOrdenesEtiquetas_CO()
            Case Else
                LibroOrdenesPDF()
        End Select

    End Sub

    ''' <summary>
    ''' Badajoz prints by filling the form fields of the librodeordenes.pdf template in the reports
    ''' folder and saving a temporary copy, rather than drawing a new document. Nothing happens when
    ''' the grid is empty.
    ''' </summary>
    Private Sub LibroOrdenesPDF_Badajoz()
        If GridLibroOrdenes.RowCount > 0 Then
            Dim pag1normal As String
            Dim pag2normal As String

            Try 'BADAJOZ VA RELLENANDO UN DOCUMENTO DIFERENTE
                Dim PDF As String
                PDF = G_PathReportsNET & "librodeordenes.pdf"

                Dim ficheroPDF As String
                ficheroPDF = NuevoFicheroTemporal("pdf")

                Dim ficheroPDFfinal As String
                ficheroPDFfinal = ficheroPDF

                Dim pdfReader As New iTextSharp.text.pdf.PdfReader(PDF)
                Dim pdfStamper As New iTextSharp.text.pdf.PdfStamper(pdfReader, New FileStream(ficheroPDFfinal, FileMode.Create))
                Dim pdfFormFields As AcroFields = pdfStamper.AcroFields
                Dim rw_libro, text10, text12, text13, text14, text15, text16, text17, text18, text19, text20, fechacomienzo, text21, text22, text23, text24, text25, text26, text27, text28, text30, text31, text40, text41, text42, text43, text50 As String
                Dim index As Long

                ' The first selected cell decides the row. With no selection this throws, and the
                ' Catch logs it without opening a file.
                index = GridLibroOrdenes.SelectedCells(0).RowIndex
                rw_libro = "LIBRO Nº " & GridLibroOrdenes.Rows(index).Cells("lonumero").Value & "             EXPEDIENTE: " & TxtContrato.Text


                text10 = "LIBRO DE ÓRDENES"

                'Segunda parte del reporte
                '
                text12 = "OBRA:"
                text13 = GridLibroOrdenes.Rows(index).Cells("loobra").Value
                text14 = "SITUACIÓN:"
                text15 = GridLibroOrdenes.Rows(index).Cells("lodireccion").Value
                text16 = "PROMOTOR:"
                text17 = GridLibroOrdenes.Rows(index).Cells("lopromotor").Value
                text18 = "CONTRATISTA:"
                text19 = GridLibroOrdenes.Rows(index).Cells("locontratista").Value
                'Tercera parte del reporte

                text20 = "FECHA DE COMIENZO DE LAS OBRAS:"
                fechacomienzo = formcontratos.FechaContrato.Text
                text21 = "DIRECTOR DE OBRA:"
                text22 = GridLibroOrdenes.Rows(index).Cells("lodirectorobra").Value
                text23 = "COORDINADOR SEGURIDAD Y SALUD:"
                text24 = GridLibroOrdenes.Rows(index).Cells("locoordinador").Value
                text25 = "COLABORADORES DIRECCIÓN OBRA:"
                text26 = GridLibroOrdenes.Rows(index).Cells("locolaborador").Value
                text27 = "DELEGADO DEL CONTRATISTA EN OBRA:"
                text28 = GridLibroOrdenes.Rows(index).Cells("lodelegado").Value
                text30 = "RESPONSABLE PREVENCIÓN CONTRATISTA"
                text31 = GridLibroOrdenes.Rows(index).Cells("loresponsable").Value
                text40 = "ESTE LIBRO CONSTA DE 20 PÁGINAS EN PAPEL AUTOCOPIATIVO (ORIGINAL Y DOS COPIAS) NUMERADAS DEL "
                text41 = G_ProvinciaColegio & ", " + G_FechaServidor_S_larga
                text42 = "EL CONTRATISTA"
                text43 = "EL DIRECTOR DE OBRA"
                ' Late-bound call on the cell value; it works because lofecha comes back as a
                ' date, and it prints in the machine's short date format.
                text50 = GridLibroOrdenes.Rows(index).Cells("lofecha").Value.ToShortDateString
                ' The DBNull checks avoid a conversion error on rows saved without page numbers;
                ' the variable then stays Nothing and the field is set to that.
                If Not IsDBNull(GridLibroOrdenes.Rows(index).Cells("numpagina1").Value) Then
                    pag1normal = GridLibroOrdenes.Rows(index).Cells("numpagina1").Value
                End If
                If Not IsDBNull(GridLibroOrdenes.Rows(index).Cells("numpagina2").Value) Then
                    pag2normal = GridLibroOrdenes.Rows(index).Cells("numpagina2").Value
                End If
                '--------------pagina 1-------------------'

                pdfFormFields.SetField("Text10", rw_libro)
                ' Template field names do not follow the variable numbers: Text11 gets the
                ' promoter, Text12 the work, Text13 the address, and so on. Check the template
                ' before reordering.
                pdfFormFields.SetField("Text11", text17)
                pdfFormFields.SetField("Text12", text13)
                pdfFormFields.SetField("Text13", text15)
                pdfFormFields.SetField("Text14", text22)
                pdfFormFields.SetField("Text15", text26)
                pdfFormFields.SetField("Text16", text24)
                pdfFormFields.SetField("Text17", text19)
                pdfFormFields.SetField("Text18", text50)
                ' BADAJOZ 20180627
                ' PÁGINAS NORMAL
                pdfFormFields.SetField("Text19", pag1normal)
                pdfFormFields.SetField("Text20", pag2normal)
                ' Flattening turns the fields into fixed page content; Close writes the file and
                ' closes the FileStream given to the stamper.
                pdfStamper.FormFlattening = True
                pdfStamper.Close()

                ' Opens the temporary file with whatever application the system associates with
                ' PDF.
                Process.Start(ficheroPDF)

                Exit Sub

            Catch ex As Exception
                AlmacenarERROR("Incidencia-249", ex.Message, "C_LibroOrdenes - LibroOrdenesPDF", False)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Draws an A4 page from scratch with 36-point margins. It holds a rule near the top, the book
    ''' and expediente line, the title, label/value pairs for each role, the sealing text, place and
    ''' date, and two signature captions. Nothing happens when the grid is empty.
    ''' </summary>
    Private Sub LibroOrdenesPDF()
        'Esta rutina genera el libro de ordenes
        If GridLibroOrdenes.RowCount > 0 Then
            ' Declared outside Try so the Catch can close the stream if drawing fails; on success
            ' document.Close closes it through the writer.
            Dim fs As FileStream = Nothing
            Try
                Dim Text12, Text13, Text14, Text15, Text16, Text17, Text18, Text19, Text20, Text21, Text22, Text23, Text24, Text25, Text26, Text27, Text28, Text29, Text30, Text31, Text33, Text34, Text35, Text40, Text41, Text42, FechaComienzo As String
                Dim ficheroPDF As String
                ficheroPDF = NuevoFicheroTemporal("pdf")


                Dim document As New Document(PageSize.A4, 36, 36, 36, 36)
                fs = New FileStream(ficheroPDF, FileMode.Create, FileAccess.Write, FileShare.None)
                Dim writer As PdfWriter = PdfWriter.GetInstance(document, fs)
                document.Open()

                Dim index As Long

                index = GridLibroOrdenes.SelectedCells(0).RowIndex
                ' Header line built with the upper-cased province; the IB prefix replaces it, and
                ' the TE and AB prefixes blank the start date.
                Text12 = "LIBRO Nº " & GridLibroOrdenes.Rows(index).Cells("lonumero").Value & "          C.O.A.A.T. " + UCase(G_ProvinciaColegio) & "        EXPEDIENTE: " & TxtContrato.Text
                FechaComienzo = formcontratos.FechaContrato.Text
                ' EXCEPCION IBIZA
                If G_ProvinciaColegio_Prefijo = "IB" Then Text12 = "LIBRO Nº " & GridLibroOrdenes.Rows(index).Cells("lonumero").Value & "          C.O.A.A.T.E.E.E.F.        EXPEDIENTE: " & TxtContrato.Text
                ' EXCEPCION ALBACETE Y TENERIFE
                Select Case G_ProvinciaColegio_Prefijo
                    Case "TE", "AB"
                        FechaComienzo = ""
                End Select


                Text13 = "LIBRO DE ÓRDENES"

                text15 = "OBRA:"
                text16 = GridLibroOrdenes.Rows(index).Cells("loobra").Value
                text17 = "SITUACIÓN:"
                text18 = GridLibroOrdenes.Rows(index).Cells("lodireccion").Value
                text19 = "PROMOTOR:"
                text21 = GridLibroOrdenes.Rows(index).Cells("lopromotor").Value
                text22 = "CONTRATISTA:"
                text23 = GridLibroOrdenes.Rows(index).Cells("locontratista").Value
                'Tercera parte del reporte

                text14 = "FECHA DE COMIENZO DE LAS OBRAS:"
                text20 = FechaComienzo
                text24 = "DIRECTOR DE OBRA:"
                text25 = GridLibroOrdenes.Rows(index).Cells("lodirectorobra").Value
                text26 = "COORDINADOR SEGURIDAD Y SALUD:"
                text27 = GridLibroOrdenes.Rows(index).Cells("locoordinador").Value
                text28 = "COLABORADORES DIRECCIÓN OBRA:"
                text29 = GridLibroOrdenes.Rows(index).Cells("locolaborador").Value
                text30 = "DELEGADO DEL CONTRATISTA EN OBRA:"
                text31 = GridLibroOrdenes.Rows(index).Cells("lodelegado").Value
                text33 = "RESPONSABLE PREVENCIÓN CONTRATISTA"
                text34 = GridLibroOrdenes.Rows(index).Cells("loresponsable").Value
                ' Default sealing text is 20 sheets in triplicate; NAVARRA and ALICANTE switch to
                ' 15 sheets in duplicate, and NAVARRA also uses a fixed place name in the date
                ' line.
                text35 = "DILIGENCIA: Comprobada la exactitud de los datos anteriores, con esta fecha se visa el presente libro que consta de 20 hojas útiles, selladas por triplicado con los números de 1 a 20"
                text40 = G_ProvinciaColegio & ", " + G_FechaServidor_S_larga
                text41 = "EL CONTRATISTA"
                text42 = "EL DIRECTOR DE OBRA"

                Select Case UCase(G_ProvinciaColegio)
                    Case Is = "NAVARRA"
                        text35 = "DILIGENCIA: Comprobada la exactitud de los datos anteriores, con esta fecha se visa el presente libro que consta de 15 hojas útiles, selladas por duplicado con los números de 1 a 15"
                        text40 = "Pamplona, " + G_FechaServidor_S_larga
                    Case Is = "ALICANTE"
                        text35 = "DILIGENCIA: Comprobada la exactitud de los datos anteriores, con esta fecha se visa el presente libro que consta de 15 hojas útiles, selladas por duplicado con los números de 1 a 15"
                End Select


                'LINEA
                Dim cb As PdfContentByte = writer.DirectContent
                ' PDF coordinates run from the bottom-left in points. An A4 page is about 595 by
                ' 842, so y = 770 is roughly 72 points below the top edge, and x from 30 to 570
                ' spans nearly the full width.
                cb.MoveTo(30, 770)
                cb.LineTo(570, 770)
                cb.Stroke()

                ' An empty paragraph plus a newline push the first text line below the drawn rule.
                Dim paragraph As Paragraph = New Paragraph(15, "")
                paragraph.Alignment = 0
                document.Add(paragraph)
                document.Add(Chunk.NEWLINE)

                '' NUMERO DE LIBRO
                paragraph = New Paragraph(15, Text12, Arial_15b)
                paragraph.Alignment = 0
                document.Add(paragraph)
                document.Add(Chunk.NEWLINE)
                document.Add(Chunk.NEWLINE)

                'TITULO
                paragraph = New Paragraph(15, Text13, Arial_18b)
                ' Alignment 1 centres and 0 aligns left, in iTextSharp's Element numbering.
                paragraph.Alignment = 1
                document.Add(paragraph)


                ' OBRA
                paragraph = New Paragraph(15, text15, Arial_12b)
                paragraph.Alignment = 0
                document.Add(paragraph)
                ' Values carry no font and use iTextSharp's default, while their labels use the
                ' embedded bold Arial.
                paragraph = New Paragraph(15, text16)
                paragraph.Alignment = 0
                document.Add(paragraph)
                document.Add(Chunk.NEWLINE)


                ' SITUACION
                paragraph = New Paragraph(15, text17, Arial_12b)
                paragraph.Alignment = 0
                document.Add(paragraph)
                paragraph = New Paragraph(15, text18)
                paragraph.Alignment = 0
                document.Add(paragraph)
                document.Add(Chunk.NEWLINE)

                ' PROMOTOR
                paragraph = New Paragraph(15, text19, Arial_12b)
                paragraph.Alignment = 0
                document.Add(paragraph)
                paragraph = New Paragraph(15, text21)
                paragraph.Alignment = 0
                document.Add(paragraph)
                document.Add(Chunk.NEWLINE)

                ' CONTRATISTA
                paragraph = New Paragraph(15, text22, Arial_12b)
                paragraph.Alignment = 0
                document.Add(paragraph)
                paragraph = New Paragraph(15, text23)
                paragraph.Alignment = 0
                document.Add(paragraph)
                document.Add(Chunk.NEWLINE)

                'FECHA DE COMIENZO
                paragraph = New Paragraph(15, text14, Arial_12b)
                paragraph.Alignment = 0
                document.Add(paragraph)
                paragraph = New Paragraph(15, text20)
                paragraph.Alignment = 0
                document.Add(paragraph)


                document.Add(Chunk.NEWLINE)
                ' DIRECTOR DE OBRA
                paragraph = New Paragraph(15, text24, Arial_12b)
                paragraph.Alignment = 0
                document.Add(paragraph)
                paragraph = New Paragraph(15, text25)
                paragraph.Alignment = 0
                document.Add(paragraph)
                document.Add(Chunk.NEWLINE)

                ' COORDINADOR SEGURIDAD Y SALUD
                paragraph = New Paragraph(15, text26, Arial_12b)
                paragraph.Alignment = 0
                document.Add(paragraph)
                paragraph = New Paragraph(15, text27)
                paragraph.Alignment = 0
                document.Add(paragraph)
                document.Add(Chunk.NEWLINE)

                ' COLABORADORES DIRECCION OBRA
                paragraph = New Paragraph(15, text28, Arial_12b)
                paragraph.Alignment = 0
                document.Add(paragraph)
                paragraph = New Paragraph(15, text29)
                paragraph.Alignment = 0
                document.Add(paragraph)
                document.Add(Chunk.NEWLINE)

                ' DELEGADO DEL CONTRATISTA EN OBRA
                paragraph = New Paragraph(15, text30, Arial_12b)
                paragraph.Alignment = 0
                document.Add(paragraph)
                paragraph = New Paragraph(15, text31)
                paragraph.Alignment = 0
                document.Add(paragraph)
                document.Add(Chunk.NEWLINE)

                ' RESPONSABLE PREVENCION CONTRATISTA
                paragraph = New Paragraph(15, text33, Arial_12b)
                paragraph.Alignment = 0
                document.Add(paragraph)
                paragraph = New Paragraph(15, text34)
                paragraph.Alignment = 0
                document.Add(paragraph)

                document.Add(Chunk.NEWLINE)

                ' PARRAFO LARGO
                paragraph = New Paragraph(15, text35)
                paragraph.Alignment = 0
                document.Add(paragraph)

                'FIRMAS
                document.Add(Chunk.NEWLINE)

                ' The place and date line is centred above the two signature captions.
                paragraph = New Paragraph(15, text40)
                paragraph.Alignment = 1
                document.Add(paragraph)

                paragraph = New Paragraph(15, text41)
                paragraph.Alignment = 0
                paragraph.IndentationLeft = 50
                document.Add(paragraph)
                document.Add(Chunk.NEWLINE)
                paragraph = New Paragraph(15, text42)
                paragraph.Alignment = 0
                ' Negative spacing lifts the director caption back to about the contractor
                ' caption's height. The left indents of 50 and 360 then put them in two columns,
                ' at about x = 86 and x = 396 with the 36-point margin.
                paragraph.SpacingBefore = -30
                paragraph.IndentationLeft = 360
                document.Add(paragraph)

                '--------------GUARDAR-------------------'

                writer.Flush()
                ' Closing the document writes the PDF and releases the file, which must happen
                ' before Process.Start opens it.
                document.Close()
                writer = Nothing
                document = Nothing
                Process.Start(ficheroPDF)

            Catch ex As Exception
                ' Only the stream is closed on failure; the exception is logged and no file is
                ' opened.
                If fs IsNot Nothing Then fs.Close()
                AlmacenarERROR("Incidencia-XX", ex.Message, "C_LibroOrdenes - LibroOrdenesPDF", False)
            End Try

        End If
    End Sub


    Private Sub GridLibroOrdenes_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridLibroOrdenes.CellClick
        ' Print and delete stay disabled until a cell is clicked; a click on cell content enables
        ' printing only.
        cmdImprimir.Enabled = True
        CmdEliminar.Enabled = True
    End Sub

    Private Sub GridLibroOrdenes_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridLibroOrdenes.CellContentClick
        cmdImprimir.Enabled = True
    End Sub

    Private Sub CmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSalir.Click
        Me.Close()
        Me.Close()
    End Sub

    Private Sub CmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEliminar.Click
        Dim index As Long
        Dim sSQLBorrar As String
        If GridLibroOrdenes.RowCount > 0 Then
            Try
                index = GridLibroOrdenes.SelectedCells(0).RowIndex
                ' The prompt shows cell 1, lonumero by the SELECT order, while the row is removed
                ' by its hidden locodigo key.
                If MsgBox("Va a eliminar el libro de órdenes: " & GridLibroOrdenes.Rows(index).Cells(1).Value, vbOKCancel, "Eliminar Libro Órdenes") = vbOK Then
                    ' The key is written into the statement text and run through LanzarSQL on the
                    ' "cn" connection; the grid is then reloaded from the database.
                    sSQLBorrar = "DELETE FROM LibroOrdenes WHERE locodigo=" & GridLibroOrdenes.Rows(index).Cells("locodigo").Value
                    LanzarSQL(sSQLBorrar, "cn")
                    CargarGridLibroOrdenes()
                    LblMensajes.Text = "LIBRO ÓRDENES ELIMINADO CORRECTAMENTE"
                    LblMensajes.Visible = True
                End If
            Catch error1 As Exception
                LblMensajes.Text = "No se ha podido eliminar"
                LblMensajes.Visible = True
                AlmacenarERROR("Incidencia-XX", error1.Message, "C_LibroOrdenes - CmdEliminar_Click", False)
                Beep()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Cordoba prints identification stickers instead of a book: one landscape A7 page per sticker.
    ''' The count asked for is converted with CInt, so cancelling (an empty answer) or non-numeric
    ''' text throws and is logged.
    ''' </summary>
    Private Sub LibroOrdenesEtiquetas_CO()
        Dim numpegatinas As String = InputBox("Número de pegatinas: ", "Libro de Órdenes", "3")
        'EXPEDIENTE
        'SITUACION
        'PROMOTOR
        'DIRECTOR OBRA

        Dim lblcontrato As String = "DATOS IDENTIFICATIVOS DEL TRABAJO:"
        Dim txtexpediente As String = "EXPEDIENTE: "
        Dim expediente As String = ""

        Dim txtobra As String = "TRABAJO: "
        Dim obra As String = ""

        Dim txtsituacion As String = "EMPLAZAMIENTO: "
        Dim situacion As String = ""
        Dim txtpoblacion As String = "LOCALIDAD: "
        Dim poblacion As String = ""
        Dim txtpromotor As String = "PROPIETARIOS: "
        Dim promotor As String = ""
        Dim txtcontratista As String = "CONSTRUCTOR: "
        Dim txtcolegiados As String = "COLEGIADOS: "
        Dim constructor As String = ""
        Dim emplazamiento As String = ""
        Dim coma As String = ""
        Dim comba As String = ""

        Dim comando As SqlCommand
        Dim dt As New DataTable
        Dim strSQL As String = ""

        Dim ficheroPDF As String

        Try
            If GridLibroOrdenes.RowCount > 0 Then
                'Obtencion de datos
                'EXPEDIENTE
                expediente = TxtContrato.Text

                ' Address parts come from the contratos table by expediente. With several matching
                ' rows the last one wins; with none, the situation line becomes " , ".
                strSQL = "select municipio, cnewvia, cnewdireccion, cnewnumero from contratos where codexpediente = @codexpediente"
                comando = New SqlCommand(strSQL, cn)
                comando.Parameters.AddWithValue("@codexpediente", expediente)
                dt = New DataTable
                dt.Load(comando.ExecuteReader)
                For Each dr As DataRow In dt.Rows
                    If Not IsDBNull(dr.Item("municipio")) Then poblacion = dr.Item("municipio")
                    If Not IsDBNull(dr.Item("cnewvia")) Then coma = dr.Item("cnewvia")
                    If Not IsDBNull(dr.Item("cnewdireccion")) Then emplazamiento = dr.Item("cnewdireccion")
                    If Not IsDBNull(dr.Item("cnewnumero")) Then comba = dr.Item("cnewnumero")
                Next
                dt = Nothing
                comando = Nothing

                'EMPLAZAMIENTO
                situacion = coma + " " + emplazamiento + ", " + comba

                Dim index As Long
                ' The grid's first selected cell picks the book whose work, promoter and director
                ' values are printed.
                index = GridLibroOrdenes.SelectedCells(0).RowIndex

                ' OBRA
                If Not IsDBNull(GridLibroOrdenes.Rows(index).Cells("loobra").Value) Then obra = GridLibroOrdenes.Rows(index).Cells("loobra").Value

                ' PROMOTOR
                If Not IsDBNull(GridLibroOrdenes.Rows(index).Cells("lopromotor").Value) Then promotor = GridLibroOrdenes.Rows(index).Cells("lopromotor").Value

                ' CONSTRUCTOR
                If Not IsDBNull(GridLibroOrdenes.Rows(index).Cells("lodirectorobra").Value) Then constructor = GridLibroOrdenes.Rows(index).Cells("lodirectorobra").Value

                'fichero PDF Temporal

                ficheroPDF = NuevoFicheroTemporal("pdf")

                ' A7 turned landscape, about 298 by 210 points, with 12-point side margins and
                ' 25-point top and bottom margins.
                Dim document As New Document(PageSize.A7.Rotate, 12, 12, 25, 25)
                Dim writer As PdfWriter = PdfWriter.GetInstance(document, New FileStream(ficheroPDF, FileMode.Create, FileAccess.Write, FileShare.None))
                document.Open()

                Dim fuentetitulo = New Font(fuente_arial, 9, iTextSharp.text.Font.BOLD, ColorNegro)
                Dim fuentenormal = New Font(fuente_arial, 8, iTextSharp.text.Font.BOLD, ColorNegro)
                Dim fuentenormaledit = New Font(fuente_arial, 8, Me.Font.Italic, ColorNegro)
                ' Fixed 12-point leading for every line, sized to the 8 and 9 point fonts above.
                Dim espaciovertical As Integer = 12
                For i = 1 To CInt(numpegatinas)
                    Dim paragraph As Paragraph
                    ' The leading new line leaves a blank line above the heading on each sticker.
                    paragraph = New Paragraph(espaciovertical, vbNewLine + lblcontrato, fuentetitulo)
                    paragraph.Alignment = 1
                    document.Add(paragraph)
                    '
                    paragraph = New Paragraph(espaciovertical, "", fuentenormaledit)
                    paragraph.Alignment = 0
                    Dim Phrase As Phrase
                    Phrase = New Phrase(txtexpediente, fuentenormal)
                    paragraph.Add(Phrase)
                    Phrase = New Phrase(UCase(expediente), fuentenormaledit)
                    paragraph.Add(Phrase)
                    document.Add(paragraph)
                    '
                    paragraph = New Paragraph(espaciovertical, "", fuentenormaledit)
                    paragraph.Alignment = 0
                    Phrase = New Phrase(txtobra, fuentenormal)
                    paragraph.Add(Phrase)
                    Phrase = New Phrase(UCase(obra), fuentenormaledit)
                    paragraph.Add(Phrase)
                    document.Add(paragraph)
                    '
                    paragraph = New Paragraph(espaciovertical, "", fuentenormaledit)
                    paragraph.Alignment = 0
                    Phrase = New Phrase(txtsituacion, fuentenormal)
                    paragraph.Add(Phrase)
                    Phrase = New Phrase(UCase(situacion), fuentenormaledit)
                    paragraph.Add(Phrase)
                    document.Add(paragraph)
                    '
                    paragraph = New Paragraph(espaciovertical, "", fuentenormaledit)
                    paragraph.Alignment = 0
                    Phrase = New Phrase(txtpoblacion, fuentenormal)
                    paragraph.Add(Phrase)
                    Phrase = New Phrase(UCase(poblacion), fuentenormaledit)
                    paragraph.Add(Phrase)
                    document.Add(paragraph)
                    '
                    paragraph = New Paragraph(espaciovertical, txtpromotor, fuentetitulo)
                    paragraph.Alignment = 1
                    document.Add(paragraph)
                    paragraph = New Paragraph(espaciovertical, promotor, fuentenormaledit)
                    paragraph.Alignment = 0
                    document.Add(paragraph)
                    paragraph = New Paragraph(espaciovertical, txtcontratista, fuentetitulo)
                    paragraph.Alignment = 1
                    document.Add(paragraph)

                    document.Add(Chunk.NEWLINE)
                    paragraph = New Paragraph(espaciovertical, txtcolegiados, fuentetitulo)
                    paragraph.Alignment = 1
                    document.Add(paragraph)
                    ' The COLEGIADOS value is the book's lodirectorobra, which CargarFormulario
                    ' filled from the GridColegiados list.
                    paragraph = New Paragraph(espaciovertical, constructor, fuentenormaledit)
                    paragraph.Alignment = 0
                    document.Add(paragraph)

                    ' Each sticker ends with a page break, so a count of 3 gives three pages.
                    document.NewPage()
                Next

                writer.Flush()
                document.Close()
                writer = Nothing
                document = Nothing

                Process.Start(ficheroPDF)
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-342", ex.Message, "C_LibroOrdenes - LibroOrdenesEtiquetas_CO", False)
        End Try

    End Sub

    Private Sub Panel2_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try

            ' Local object, separate from the objLOE field; it carries the project data into the
            ' dialog.
            Dim objLOE As New OptimizaLIE '(Optimiza)


            'DATOS PROYECTO
            Dim objproyecto As New Optimiza_Proyecto
            objproyecto.n_visado = TxtContrato.Text
            ' The server year and the preview number are joined as text with no padding, so a box
            ' showing 7 yields the year digits followed by 7.
            objproyecto.n_libro = Year(G_FechaServidor_S) & TxtNumLibro.Text ' P.E. 2018086
            objLOE.proyecto = objproyecto

            Dim frmLinEspecial As New frmOptimiza
            frmLinEspecial.L_Compartamiento = "LOE"
            frmLinEspecial.L_ncontrato = L_ncontrato
            frmLinEspecial.formLibroOrdenes = Me
            frmLinEspecial.txtLIEproyecto.Text = txtLOEproyecto.Text
            frmLinEspecial.objLIE = objLOE
            ' Opens frmOptimiza modally in "LOE" mode, passing this form, the contract and the
            ' current project number. Control returns here only when the dialog closes, which also
            ' re-triggers Activated.
            frmLinEspecial.ShowDialog()



        Catch ex As Exception

            AlmacenarERROR("Incidencia-434", ex.Message, "SOLICITAR_LIBRO_LOE", False)

        End Try

    End Sub
End Class

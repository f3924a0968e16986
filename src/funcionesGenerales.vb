Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json.Linq
''' <summary>
''' Shared helper module for the desktop client. It runs ad hoc SQL on three global connections
''' chosen by a key name, validates Spanish tax and bank identifiers, picks file names and folders,
''' and produces Excel, PDF, image and e-mail output. Most helpers catch their own exceptions and
''' pass them to AlmacenarERROR, so callers usually get a sentinel such as "NULL", 0, -2, False or
''' "" instead of an exception. No query helper opens a connection, so cn, cnExtranet and cnColegio
''' must already be open when they are called.
''' </summary>
Module funcionesGenerales
    Public fecha_2 As String
    ''' <summary>
    ''' Fills the global Mi_Version, which AlmacenarERROR and the text logs stamp on every entry.
    ''' Any exception, including one from VersionPublicada, leaves the marker "---" so log entries
    ''' still carry a value.
    ''' </summary>
    Sub Carga_Version()

        Try
            ' IsNetworkDeployed is True only for a ClickOnce-installed copy, and then the
            ' published revision is shown. Otherwise the assembly version is used, and
            ' G_Compilacion is set to True only in that branch.
            If My.Application.IsNetworkDeployed Then
                Mi_Version = "Revisión " & VersionPublicada() & " "
            Else
                G_Compilacion = True
                Mi_Version = "Versión " & My.Application.Info.Version.ToString & " "
            End If

        Catch ex As Exception
            Mi_Version = "---"
        End Try

    End Sub

    ' Aparte de Carga_Version: Mono no trae ApplicationDeployment y no podría compilar Carga_Version entera.
    Private Function VersionPublicada() As String
        ' CurrentDeployment throws InvalidDeploymentException when the application was not network
        ' deployed, so this must run only after the IsNetworkDeployed check in Carga_Version.
        Return System.Deployment.Application.ApplicationDeployment.CurrentDeployment.CurrentVersion.ToString
    End Function


    ''' <summary>
    ''' Runs a statement that returns no rows and returns the affected row count. -1 is the value
    ''' before execution, and -2 means the statement threw and was logged as Incidencia-8 together
    ''' with its full text. The chosen connection must already be open, because the command never
    ''' opens it.
    ''' </summary>
    Function LanzarSQL(ByVal query As String, Optional ByVal conexion As String = "cn") As Long
        ' ************************************************************************************
        ' *        Función para LANZAR "INSERT, UPDATE, DELETE" EN LA BASE DE DATOS          *
        ' ************************************************************************************
        Dim cmdlanzarSQL As New SqlClient.SqlCommand
        ' Only the keys cn, cnExtranet and cnColegio are recognised. Any other key leaves
        ' Connection unset, so execution throws and the call returns -2; the same rule holds for
        ' every function below that takes a conexion key.
        If conexion = "cn" Then
            cmdlanzarSQL.Connection = cn
        ElseIf conexion = "cnExtranet" Then
            cmdlanzarSQL.Connection = cnExtranet
        ElseIf conexion = "cnColegio" Then
            cmdlanzarSQL.Connection = cnColegio
        End If
        LanzarSQL = -1
        Try
            cmdlanzarSQL.CommandText = query
            ' ExecuteNonQuery itself returns -1 for statements whose row count the server does not
            ' report, for example under SET NOCOUNT ON, so -1 can also be a successful result.
            LanzarSQL = cmdlanzarSQL.ExecuteNonQuery
        Catch ex As Exception
            LanzarSQL = -2
            AlmacenarERROR("Incidencia-8", query & " error " & ex.Message, "FuncionesGenerales-LanzarSQL")
        End Try
    End Function

    ''' <summary>
    ''' Returns the first column of the last row whose value is not NULL, converted with CLng. No
    ''' rows, all NULLs or a failure give 0, so a real 0 cannot be told apart from an error;
    ''' failures are logged as Incidencia-7.
    ''' </summary>
    Function LanzarSQL_Long(ByVal query As String, Optional ByVal conexion As String = "cn") As Long
        ' ************************************************************************************
        ' *    Función para LANZAR una consulta SELECT que da resultado LONG  a la cadena    *
        ' ************************************************************************************
        Dim cmdlanzarSQL As New SqlClient.SqlCommand

        If conexion = "cn" Then
            cmdlanzarSQL.Connection = cn
        ElseIf conexion = "cnExtranet" Then
            cmdlanzarSQL.Connection = cnExtranet
        ElseIf conexion = "cnColegio" Then
            cmdlanzarSQL.Connection = cnColegio
        End If

        cmdlanzarSQL.CommandText = query
        Dim dtResultadoSQL As New DataTable
        LanzarSQL_Long = 0
        Try
            ' The whole result is buffered into a DataTable before looping, and the loop keeps
            ' overwriting the result, so the last non-null row wins. Example: rows 5, NULL, 9
            ' return 9, and rows 5, 9, NULL also return 9.
            dtResultadoSQL.Load(cmdlanzarSQL.ExecuteReader)
            For Each row As DataRow In dtResultadoSQL.Rows
                If Not IsDBNull(row(0)) Then
                    ' CLng rounds fractional numbers with banker's rounding, so 2.5 gives 2.
                    ' Non-numeric text throws, is logged, and leaves whatever value was set before
                    ' the throw.
                    LanzarSQL_Long = CLng(row(0))
                End If

            Next
            dtResultadoSQL = Nothing
            cmdlanzarSQL = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-7", query & " ... " & ex.Message, "FuncionesGenerales-LanzarSQL_Long")
        End Try

    End Function

    ''' <summary>
    ''' Counts the rows the query returns by loading them all client-side. A SELECT COUNT(*) query
    ''' would therefore return 1, not the count. A failure is logged as Incidencia-437 and returns
    ''' 0, because the load happens before any counting.
    ''' </summary>
    Function LanzarSQL_NumRegistros(ByVal query As String, Optional ByVal conexion As String = "cn") As Long
        ' ************************************************************************************
        ' *    Función para LANZAR una consulta SELECT y contar el nº de registros  ==> Numérico   *
        ' ************************************************************************************
        Dim cmdlanzarSQL As New SqlClient.SqlCommand

        If conexion = "cn" Then
            cmdlanzarSQL.Connection = cn
        ElseIf conexion = "cnExtranet" Then
            cmdlanzarSQL.Connection = cnExtranet
        ElseIf conexion = "cnColegio" Then
            cmdlanzarSQL.Connection = cnColegio
        End If

        cmdlanzarSQL.CommandText = query
        Dim dtResultadoSQL As New DataTable
        LanzarSQL_NumRegistros = 0
        Try
            dtResultadoSQL.Load(cmdlanzarSQL.ExecuteReader)
            For Each row As DataRow In dtResultadoSQL.Rows
                LanzarSQL_NumRegistros = LanzarSQL_NumRegistros + 1
            Next
            dtResultadoSQL = Nothing
            cmdlanzarSQL = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-437", query & " ... " & ex.Message, "FuncionesGenerales-LanzarSQL_Long")
        End Try

    End Function
    ''' <summary>
    ''' Same last-non-null-row rule as LanzarSQL_Long, converted with CBool. Non-zero numbers and
    ''' bit 1 give True, and the texts True and False parse. Other text throws, is logged, and
    ''' leaves False or the value set before the throw.
    ''' </summary>
    Function LanzarSQL_boolean(ByVal query As String, Optional ByVal conexion As String = "cn") As Boolean
        ' ************************************************************************************
        ' *       Función para LANZAR una consulta SELECT que da resultado BOOLEAN           *
        ' ************************************************************************************
        Dim cmdlanzarSQL As New SqlClient.SqlCommand

        If conexion = "cn" Then
            cmdlanzarSQL.Connection = cn
        ElseIf conexion = "cnExtranet" Then
            cmdlanzarSQL.Connection = cnExtranet
        ElseIf conexion = "cnColegio" Then
            cmdlanzarSQL.Connection = cnColegio
        End If

        cmdlanzarSQL.CommandText = query
        Dim dtResultadoSQL As New DataTable
        LanzarSQL_boolean = False
        Try
            dtResultadoSQL.Load(cmdlanzarSQL.ExecuteReader)
            For Each row As DataRow In dtResultadoSQL.Rows
                If Not IsDBNull(row(0)) Then
                    LanzarSQL_boolean = CBool(row(0))
                End If

            Next
            dtResultadoSQL = Nothing
            cmdlanzarSQL = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-7", query & " ... " & ex.Message, "FuncionesGenerales-LanzarSQL_boolean")
        End Try

    End Function
    ''' <summary>
    ''' Returns the literal text "NULL" when there are no rows, when every first-column value is
    ''' NULL, or when the query fails. NuevoCuentaContable and ccolegiadoDesktop_ccolegiadoCloud
    ''' test for that text, so a stored value "NULL" looks the same as no value.
    ''' </summary>
    Function LanzarSQL_String(ByVal query As String, Optional ByVal conexion As String = "cn") As String
        ' ************************************************************************************
        ' *    Función para LANZAR una consulta SELECT que da resultado ALFANUMERICO         *
        ' ************************************************************************************
        Dim cmdlanzarSQL As New SqlClient.SqlCommand

        If conexion = "cn" Then
            cmdlanzarSQL.Connection = cn
        ElseIf conexion = "cnExtranet" Then
            cmdlanzarSQL.Connection = cnExtranet
        ElseIf conexion = "cnColegio" Then
            cmdlanzarSQL.Connection = cnColegio
        End If

        cmdlanzarSQL.CommandText = query
        Dim dtResultadoSQL As New DataTable
        LanzarSQL_String = "NULL"
        Try
            dtResultadoSQL.Load(cmdlanzarSQL.ExecuteReader)
            For Each row As DataRow In dtResultadoSQL.Rows
                If Not IsDBNull(row(0)) Then
                    LanzarSQL_String = CStr(row(0))
                End If

            Next
            dtResultadoSQL = Nothing
            cmdlanzarSQL = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-6", query & ex.Message, "FuncionesGenerales-LanzarSQL_String")
        End Try

    End Function
    ''' <summary>
    ''' Looks up a message text by code in the _textos table. An empty code returns "" without
    ''' querying. A missing code, a NULL text or a failure also return "", and failures are logged
    ''' as Incidencia-436. The code travels as a parameter, so quotes in it need no escaping.
    ''' </summary>
    Function FBuscarTexto(ByVal codigo As String, Optional ByVal conexion As String = "cn") As String

        FBuscarTexto = ""

        If codigo <> "" Then
            Dim cmdlanzarSQL = New SqlClient.SqlCommand


            If conexion = "cn" Then
                cmdlanzarSQL.Connection = cn
            ElseIf conexion = "cnExtranet" Then
                cmdlanzarSQL.Connection = cnExtranet
            ElseIf conexion = "cnColegio" Then
                cmdlanzarSQL.Connection = cnColegio
            End If

            cmdlanzarSQL.CommandText = "Select texto from _textos where codigo=@codigo"
            cmdlanzarSQL.Parameters.AddWithValue("@codigo", codigo)

            Dim dtResultadoSQL = New DataTable
            Try
                dtResultadoSQL.Load(cmdlanzarSQL.ExecuteReader)
                ' If several rows share the same code, the last one read wins.
                For Each row As DataRow In dtResultadoSQL.Rows
                    If Not IsDBNull(row("texto")) Then
                        FBuscarTexto = CStr(row("texto"))
                    End If
                Next
                dtResultadoSQL = Nothing
                cmdlanzarSQL = Nothing
            Catch ex As Exception
                AlmacenarERROR("Incidencia-436", "FBuscarTexto codigo : " & codigo & " " & ex.Message, "FuncionesGenerales-FBuscarTexto")
            End Try

        End If
    End Function
    ''' <summary>
    ''' Runs only on cn. The value is rounded to two decimals by formatting it with FormatNumber and
    ''' parsing it back with CDbl, so both steps follow the current culture; for example 12.3456
    ''' becomes 12.35. The last non-null row wins, and 0 means no value or a failure.
    ''' </summary>
    Function LanzarSQL_Double(ByVal query As String) As Double
        ' ************************************************************************************
        ' *Función para LANZAR una consulta SELECT que da resultado DOUBLE a la cadena dada 
        ' ************************************************************************************
        Dim cmdlanzarSQL As SqlClient.SqlCommand
        cmdlanzarSQL = New SqlClient.SqlCommand(query, cn)
        Dim dtResultadoSQL As New DataTable
        LanzarSQL_Double = 0
        Try
            dtResultadoSQL.Load(cmdlanzarSQL.ExecuteReader)
            For Each row As DataRow In dtResultadoSQL.Rows
                If Not IsDBNull(row(0)) Then
                    ' FormatNumber may insert group separators, such as 1,234.57 in some cultures.
                    ' CDbl accepts them back only because it parses with the same culture.
                    LanzarSQL_Double = CDbl(FormatNumber(row(0), 2))
                End If

            Next
            dtResultadoSQL = Nothing
            cmdlanzarSQL = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-7", query & " ... " & ex.Message, "FuncionesGenerales-LanzarSQL_bouble")
        End Try

    End Function

    ''' <summary>
    ''' Joins the first column of every non-null row, in result order, with separador between
    ''' values. For rows 'a', NULL, 'b' and separator ', ' the result is 'a, b'. Runs only on cn and
    ''' returns "" for no rows. After a failure it returns whatever was joined before the error.
    ''' </summary>
    Function LanzarSQL_Resultados_concatenados(ByVal query As String, Optional ByVal separador As String = "") As String
        ' ************************************************************************************
        ' *    Función para LANZAR una consulta SELECT que da resultado ALFANUMERICO         *
        ' ************************************************************************************
        Dim cmdlanzarSQL As SqlClient.SqlCommand
        cmdlanzarSQL = New SqlClient.SqlCommand(query, cn)
        Dim dtResultadoSQL As New DataTable
        Dim Resultado As String = ""
        Dim sep As String = ""
        Try
            dtResultadoSQL.Load(cmdlanzarSQL.ExecuteReader)
            For Each row As DataRow In dtResultadoSQL.Rows
                If Not IsDBNull(row(0)) Then
                    Resultado = Resultado & sep & row(0)
                    ' sep becomes the separator only after the first value is written, which keeps
                    ' a separator from appearing before the first value.
                    sep = separador
                End If

            Next
            dtResultadoSQL = Nothing
            cmdlanzarSQL = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-305", query & ex.Message, "FuncionesGenerales-LanzarSQL_String")
        End Try

        Return Resultado

    End Function

    ''' <summary>
    ''' Behaves like LanzarSQL_String(query, "cnExtranet"): it returns the last non-null
    ''' first-column value, or the text "NULL" for no value or an error logged as Incidencia-114.
    ''' </summary>
    Function LanzarSQLExtranet_String(ByVal query As String) As String
        ' ************************************************************************************
        ' *    Función para LANZAR una consulta SELECT que da resultado ALFANUMERICO         *
        ' ************************************************************************************
        Dim cmdlanzarSQL As SqlClient.SqlCommand
        cmdlanzarSQL = New SqlClient.SqlCommand(query, cnExtranet)
        Dim dtResultadoSQL As New DataTable
        LanzarSQLExtranet_String = "NULL"
        Try
            dtResultadoSQL.Load(cmdlanzarSQL.ExecuteReader)
            For Each row As DataRow In dtResultadoSQL.Rows
                If Not IsDBNull(row(0)) Then
                    LanzarSQLExtranet_String = CStr(row(0))
                End If

            Next
            dtResultadoSQL = Nothing
            cmdlanzarSQL = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-114", query & ex.Message, "FuncionesGenerales-LanzarSQL_String")
        End Try

    End Function

    ''' <summary>
    ''' Translates a member id from the cnExtranet database into the id of the same member in the cn
    ''' database. The id is read remotely, its CCOLEGIADOOFICIAL is looked up, and the local row
    ''' with that official number is found. Returns 0 when there is no official number, no local
    ''' match, or either query fails.
    ''' </summary>
    Function ccolegiadoDesktop_ccolegiadoCloud(ccolegiadoCloud As Long) As Long
        Dim RetornoCColegiado As Long = 0

        ' ccolegiadoCloud is a Long, so the concatenation puts only digits into the SQL. The local
        ' query below uses a parameter because the official number is text.
        Dim cmdExtranet = New SqlClient.SqlCommand("Select CCOLEGIADOOFICIAL From Colegiados where CColegiado =" & ccolegiadoCloud, cnExtranet)
        Dim oficial As String
        Dim dtColegiadosExtranet As New DataTable
        Dim dtColegiadiosDesktop As New DataTable


        RetornoCColegiado = 0
        oficial = "NULL"
        Try

            dtColegiadosExtranet.Load(cmdExtranet.ExecuteReader)
            For Each row As DataRow In dtColegiadosExtranet.Rows
                If Not IsDBNull(row(0)) Then
                    oficial = CStr(row(0))
                End If
            Next
            dtColegiadosExtranet = Nothing
            cmdExtranet = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-184-1", ex.Message, "ccolegiadoDesktop_ccolegiadoCloud")
        End Try
        Try
            ' The sentinel "NULL" means the first lookup found nothing usable. In that case the
            ' local query is skipped and 0 is returned.
            If oficial <> "NULL" Then
                Dim CmdDesktop = New SqlClient.SqlCommand("Select ccolegiado From Colegiados where CCOLEGIADOOFICIAL =@oficial", cn)
                CmdDesktop.Parameters.AddWithValue("@oficial", oficial)
                dtColegiadiosDesktop.Load(CmdDesktop.ExecuteReader)
                ' If several local members share the official number, the last one read wins.
                For Each row As DataRow In dtColegiadiosDesktop.Rows
                    If Not IsDBNull(row(0)) Then
                        RetornoCColegiado = CLng(row(0))
                    End If
                Next
                dtColegiadiosDesktop = Nothing
                CmdDesktop = Nothing
            End If

        Catch ex As Exception
            AlmacenarERROR("Incidencia-184-2", ex.Message, "ccolegiadoDesktop_ccolegiadoCloud")
        End Try

        Return RetornoCColegiado
    End Function



    ' *************************************************************************
    '                       Abrir formularios
    '*************************************************************************
    Sub Abrir_Form_Busquedas_Propietarios()

        ' Keeps one search window per type in a global variable. The first call creates the
        ' window, and later calls show the same instance again, so its state persists between
        ' openings. The variable has to be reset to Nothing when the form is disposed, because
        ' calling Show on a disposed form throws.
        If Public_form_fBusquedasPropietarios Is Nothing Then
            '1.- Cargar instancia
            Public_form_fBusquedasPropietarios = New fbusquedapro()
            ' On a reused instance, BringToFront raises the window above its sibling child windows
            ' before it is shown again.
            Public_form_fBusquedasPropietarios.BringToFront()
            ' Setting MdiParent puts the window inside FORM_PRINCIPAL. The contract, internal
            ' contract and course search windows below skip this step and open as separate
            ' top-level forms.
            Public_form_fBusquedasPropietarios.MdiParent = FORM_PRINCIPAL
            Public_form_fBusquedasPropietarios.Show()
        Else
            ' Ya lo has cargado. En tu caso, traelo al frente
            Public_form_fBusquedasPropietarios.BringToFront()
            Public_form_fBusquedasPropietarios.MdiParent = FORM_PRINCIPAL
            Public_form_fBusquedasPropietarios.Show()
        End If


    End Sub
    ''' <summary>
    ''' Same single-instance pattern for the client search window, also as a child of
    ''' FORM_PRINCIPAL.
    ''' </summary>
    Sub Abrir_Form_Busquedas_Clientes()
        If Public_form_fBusquedasClientes Is Nothing Then
            '1.- Cargar instancia
            Public_form_fBusquedasClientes = New fbusquedacli()
            Public_form_fBusquedasClientes.BringToFront()
            Public_form_fBusquedasClientes.MdiParent = FORM_PRINCIPAL
            Public_form_fBusquedasClientes.Show()
        Else
            ' Ya lo has cargado. En tu caso, traelo al frente
            Public_form_fBusquedasClientes.BringToFront()
            Public_form_fBusquedasClientes.MdiParent = FORM_PRINCIPAL
            Public_form_fBusquedasClientes.Show()
        End If
    End Sub
    ''' <summary>
    ''' Same single-instance pattern for the member search window, also as a child of
    ''' FORM_PRINCIPAL.
    ''' </summary>
    Sub Abrir_Form_Busquedas_Colegiados()
        If Public_form_fBusquedasColegiados Is Nothing Then
            '1.- Cargar instancia
            Public_form_fBusquedasColegiados = New fbusquedacol()
            Public_form_fBusquedasColegiados.BringToFront()
            Public_form_fBusquedasColegiados.MdiParent = FORM_PRINCIPAL
            Public_form_fBusquedasColegiados.Show()
        Else
            ' Ya lo has cargado. En tu caso, traelo al frente
            Public_form_fBusquedasColegiados.BringToFront()
            Public_form_fBusquedasColegiados.MdiParent = FORM_PRINCIPAL
            Public_form_fBusquedasColegiados.Show()
        End If
    End Sub

    ''' <summary>
    ''' Same single-instance pattern, but no MdiParent is set, so the contract search opens as an
    ''' independent top-level window.
    ''' </summary>
    Sub Abrir_Form_Busquedas_Contratos()
        If Public_form_fBusquedasContratos Is Nothing Then
            '1.- Cargar instancia
            Public_form_fBusquedasContratos = New fbusquedacon()
            Public_form_fBusquedasContratos.BringToFront()
            Public_form_fBusquedasContratos.Show()
        Else
            ' Ya lo has cargado. En tu caso, traelo al frente
            Public_form_fBusquedasContratos.BringToFront()
            Public_form_fBusquedasContratos.Show()
        End If
    End Sub

    ''' <summary>
    ''' Single-instance internal contract search, also opened as a top-level window without
    ''' MdiParent.
    ''' </summary>
    Sub Abrir_Form_Busquedas_ContratosInternos()
        If Public_form_fBusquedasContratosInternos Is Nothing Then
            '1.- Cargar instancia
            Public_form_fBusquedasContratosInternos = New fbusquedaconInterno()
            Public_form_fBusquedasContratosInternos.BringToFront()
            Public_form_fBusquedasContratosInternos.Show()
        Else
            ' Ya lo has cargado. En tu caso, traelo al frente
            Public_form_fBusquedasContratosInternos.BringToFront()
            Public_form_fBusquedasContratosInternos.Show()
        End If
    End Sub
    ''' <summary>
    ''' Single-instance invoice search, opened as a child of FORM_PRINCIPAL.
    ''' </summary>
    Sub Abrir_Form_Busquedas_Facturas()
        If Public_form_fBusquedasFacturas_V2 Is Nothing Then
            '1.- Cargar instancia
            Public_form_fBusquedasFacturas_V2 = New fbusquedafactura_v2()
            Public_form_fBusquedasFacturas_V2.BringToFront()
            Public_form_fBusquedasFacturas_V2.MdiParent = FORM_PRINCIPAL
            Public_form_fBusquedasFacturas_V2.Show()
        Else
            ' Ya lo has cargado. En tu caso, traelo al frente
            Public_form_fBusquedasFacturas_V2.BringToFront()
            Public_form_fBusquedasFacturas_V2.MdiParent = FORM_PRINCIPAL
            Public_form_fBusquedasFacturas_V2.Show()
        End If
    End Sub
    ''' <summary>
    ''' Single-instance course search, opened as a top-level window without MdiParent.
    ''' </summary>
    Sub Abrir_Form_Busquedas_Cursos()
        If Public_form_fBusquedasCursos Is Nothing Then
            '1.- Cargar instancia
            Public_form_fBusquedasCursos = New fbusquedacur()
            Public_form_fBusquedasCursos.BringToFront()
            Public_form_fBusquedasCursos.Show()
        Else
            ' Ya lo has cargado. En tu caso, traelo al frente
            Public_form_fBusquedasCursos.BringToFront()
            Public_form_fBusquedasCursos.Show()
        End If
    End Sub
    ' *************************************************************************
    '                       Funciones genéricas
    '*************************************************************************

    Function WhereComboBusqueda(ByVal NombreCampoReal As String, ByVal NombreCampoRetocado As String, ByVal TipoCampo As String, ByVal ValorBuscado As String) As String
        ' Builds one WHERE fragment for a search field. The fragment starts with ' and ' so
        ' callers append it after an existing condition. An empty ValorBuscado or an unknown
        ' TipoCampo returns "". NombreCampoReal is inserted into the SQL as given, while values
        ' are escaped by doubling quotes or passed through LiteralSQL. NombreCampoRetocado only
        ' labels the InputBox prompts.
        Dim vwhere As String = ""
        If ValorBuscado <> "" Then
            Dim VinponerCantidad As String
            Dim fechaseleccionada As Date
            Dim fechaseleccionadas As String
            Dim FechaHasta As Date
            Dim FechaHastaS As String
            Select Case TipoCampo
                Case "Texto"
                    ' si el valor buscado es nulo o vacio, necesito que el where pregunte por nulos
                    If ValorBuscado = "NULO" Or ValorBuscado = "VACIO" Or ValorBuscado = "nulo" Or ValorBuscado = "vacio" Then
                        ' The words NULO and VACIO, in all upper or all lower case, select IS
                        ' NULL. Rows holding an empty string are therefore not matched by this
                        ' branch.
                        vwhere = vwhere & " and " & NombreCampoReal & " IS NULL"
                    ElseIf ValorBuscado = "LLENO" Then
                        ' LLENO, upper case only, keeps values other than ''. NULL <> '' is not
                        ' true in SQL, so NULL rows are excluded as well.
                        vwhere = vwhere & " and " & NombreCampoReal & "<>''"
                    Else
                        ' These two fields match from the start of the value, and all other fields
                        ' match anywhere inside it; searching 'ab' on another field gives like
                        ' '%ab%'. The Modern_Spanish_CI_AI collation ignores case and accents, so
                        ' 'camion' finds 'Camión'.
                        If NombreCampoReal = "Acreditado" Or NombreCampoReal = "cEjerciente" Then
                            ' si el caampo es acreditado coge dos asi que como antes
                            vwhere = vwhere & " and " & NombreCampoReal & " like '" & ValorBuscado.Replace("'", "''") & "%' COLLATE Modern_Spanish_CI_AI "
                        Else
                            vwhere = vwhere & " and " & NombreCampoReal & " like '%" & ValorBuscado.Replace("'", "''") & "%' COLLATE Modern_Spanish_CI_AI "
                        End If
                    End If

                Case "TextoExacto"
                    ' Exact equality, still case and accent insensitive through the collation.
                    vwhere = vwhere & " and " & NombreCampoReal & " = '" & ValorBuscado.Replace("'", "''") & "' COLLATE Modern_Spanish_CI_AI "
                Case "In"
                    Dim listaIn As String = ""
                    Dim sepIn As String = ""
                    ' Each comma-separated element becomes its own literal through LiteralSQL,
                    ' which also trims it. Example: 3, x,'y' produces IN (3,'x','y').
                    For Each elementoIn As String In ValorBuscado.Split(","c)
                        listaIn = listaIn & sepIn & LiteralSQL(elementoIn)
                        sepIn = ","
                    Next
                    vwhere = vwhere & " and " & NombreCampoReal & " IN (" & listaIn & ")"
                Case "LongExacto"
                    vwhere = vwhere & " and " & NombreCampoReal & " = " & LiteralSQL(ValorBuscado)
                Case "Numerico"
                    ' try_cast turns column values that are not integers into NULL, so those rows
                    ' drop out instead of making the whole query fail.
                    vwhere = vwhere & " and try_cast(" & NombreCampoReal & " as int)" & ">=" & LiteralSQL(ValorBuscado)

                    ' The user is asked for the upper bound, with the lower bound prefilled.
                    ' Cancel or a non-numeric answer leaves only the >= condition. Typing 10 and
                    ' answering 20 gives try_cast(col as int)>=10 AND try_cast(col as int)<=20.
                    VinponerCantidad = InputBox(NombreCampoRetocado & " intervalo máximo:", "Selección del intervalo", ValorBuscado)
                    If IsNumeric(VinponerCantidad) Then
                        vwhere = vwhere & " AND try_cast(" & NombreCampoReal & " as int)" & "<=" & LiteralSQL(VinponerCantidad)
                    End If
                Case "Fecha"
                    fechaseleccionadas = ValorBuscado

                    If fechaseleccionadas <> "" Then
                        If IsDate(fechaseleccionadas) Then
                            fechaseleccionada = CDate(fechaseleccionadas)

                            ' The Date is turned back into text by implicit conversion in the
                            ' current culture and then quoted. The server must be able to read
                            ' that date format, and any time part is kept.
                            vwhere = vwhere & " and " & NombreCampoReal & ">='" & fechaseleccionada & "'"

                            ' The upper bound prompt is prefilled with the server date. An empty
                            ' answer such as Cancel keeps only the lower bound, while an answer
                            ' that is not a date discards the whole fragment, lower bound
                            ' included.
                            FechaHastaS = InputBox(NombreCampoRetocado & " intervalo máximo:", "Selección del intervalo", G_FechaServidor_S)
                            If FechaHastaS <> "" Then
                                If IsDate(FechaHastaS) Then
                                    FechaHasta = CDate(FechaHastaS)
                                    vwhere = vwhere & " and " & NombreCampoReal & "<='" & FechaHasta & "'"
                                Else
                                    vwhere = ""
                                End If
                            End If
                        Else
                            ' A search value that is not a date produces no condition at all.
                            vwhere = ""
                        End If
                    End If


                Case "Booleano"
                    ' Only these spellings of yes produce TRUE; anything else, including 'no' or a
                    ' typo, produces FALSE. Comparing against the text 'TRUE' relies on SQL Server
                    ' converting it for a bit column.
                    If ValorBuscado = "s" Or ValorBuscado = "S" Or ValorBuscado = "SI" Or ValorBuscado = "SÍ" Or ValorBuscado = "Si" Or ValorBuscado = "si" Or ValorBuscado = "Sí" Or ValorBuscado = "true" Or ValorBuscado = "True" Or ValorBuscado = "Verdadero" Then
                        vwhere = vwhere & " and " & NombreCampoReal & " = 'TRUE'"
                    Else
                        vwhere = vwhere & " and " & NombreCampoReal & " = 'FALSE'"
                    End If
            End Select
        End If
        Return vwhere
    End Function

    ''' <summary>
    ''' Turns one user value into a SQL literal. Integers and dot decimals, optionally negative,
    ''' pass through unquoted; anything else is quoted with inner quotes doubled. Examples: ' -3.5 '
    ''' gives -3.5, 1,5 gives '1,5', and l'aula gives 'l''aula'.
    ''' </summary>
    Private Function LiteralSQL(ByVal valor As String) As String
        Dim v As String = Trim(valor)
        If Regex.IsMatch(v, "^-?[0-9]+(\.[0-9]+)?$") Then Return v
        ' A single pair of surrounding quotes typed by the user is removed first, so 'x' becomes
        ' 'x' and not '''x'''.
        If v.Length >= 2 AndAlso v.StartsWith("'") AndAlso v.EndsWith("'") Then v = v.Substring(1, v.Length - 2)
        Return "'" & v.Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' Returns the substring starting at the first character that is not '0', so '000120' gives
    ''' '120'. For an empty or all-zero input the loop never assigns sSalida, and the function
    ''' returns Nothing, which VB string comparison and concatenation treat as "".
    ''' </summary>
    Function CadenaSinCerosIzquierda(ByVal sEntrada As String) As String
        Dim sSalida As String
        Dim i As Integer
        Dim j As Integer = 1
        Dim lLongitud As Integer = Len(sEntrada)

        For i = j To lLongitud
            If Mid$(sEntrada, i, 1) <> "0" Then
                sSalida = Mid$(sEntrada, i)
                Exit For
            End If
        Next i

        Return sSalida
    End Function

    ''' <summary>
    ''' Adds one entry to the register table named by tabla. The body allocates the next yearly
    ''' number of the form RE/year-nnnnn, stamps the server time, copies the optional fields, and
    ''' stores a verification code from NuevoCodigoVerificacion. The table must contain every column
    ''' assigned below. Failures are logged as Incidencia-340.
    ''' </summary>
    Public Function NuevoRegistroEntrada(ByVal tabla As String, Optional ByVal vDocumento As String = "", Optional ByVal vOrigen As String = "", Optional ByVal vAsunto As String = "", Optional ByVal vContrato As Long = 0, Optional ByVal vcodExpediente As String = "", Optional ByVal vcColegiado As Long = 0, Optional ByVal vccolegiadoOficial As String = "", Optional ByVal vCliente As Long = 0, Optional ByVal vDepartamento As String = "") As Boolean
        '*************************************************************************
        '*********        Función alta de NUEVO REGISTRO DE ENTRADA      *********
        '*************************************************************************
        Dim RetornoCodigoBarras As String
        Dim CodigoBarras As String
        Dim vresultado As Boolean = True
        Dim ds As New DataSet
        Dim numeroDOC As Long
        Dim vFecha As String
        Dim Sql = "Select * from " & tabla

        ' Lists this year's numbers newest first. Because the counters are zero-padded, text order
        ' matches numeric order. tabla is concatenated into the SQL text as given.
        Dim Sql_ultimonumero As String = "SELECT renumeroentrada FROM " & tabla & " WHERE renumeroentrada LIKE 'RE/" & G_FechaServidor_S.Year & "-%' order by renumeroentrada desc"
        Dim cmd_Ultimonumero As New SqlClient.SqlCommand
        Try
            ' 'MMddmms' gives month, day, minutes and unpadded seconds, and the first seven digits
            ' seed the code. Example: month 03, day 07, minute 05, second 42 give '03070542', cut
            ' to '0307054', which becomes semilla 307054 by implicit conversion to Long.
            vFecha = Format(Now, "MMddmms")
            vFecha = Left(vFecha, 7)

            CodigoBarras = NuevoCodigoVerificacion("A", vFecha)

            numeroDOC = 1
            cmd_Ultimonumero.Connection = cn
            cmd_Ultimonumero.CommandText = Sql_ultimonumero
            Dim drUltimoNumero As SqlClient.SqlDataReader
            drUltimoNumero = cmd_Ultimonumero.ExecuteReader
            ' Only the first row, the highest existing number, is read. The characters from
            ' position 9 on are parsed and incremented, so 'RE/yyyy-00012' gives 12 and the new
            ' counter 13. With no row for the year, numbering starts at 1.
            Do While drUltimoNumero.Read = True
                numeroDOC = CInt(Mid(drUltimoNumero.GetString(0), 9)) + 1
                Exit Do
            Loop
            ' The reader must be closed before LanzarSQL_String and the adapter use cn again,
            ' because a connection without MARS allows only one open reader.
            drUltimoNumero.Close()

            ' Left-pads the counter to five digits, so 13 becomes 'RE/yyyy-00013' and 1234 becomes
            ' 'RE/yyyy-01234'.
            If numeroDOC < 10 Then
                RetornoCodigoBarras = "RE/" & G_FechaServidor_S.Year & "-0000" & numeroDOC
            End If
            If numeroDOC >= 10 And numeroDOC < 100 Then
                RetornoCodigoBarras = "RE/" & G_FechaServidor_S.Year & "-000" & numeroDOC
            End If
            If numeroDOC >= 100 And numeroDOC < 1000 Then
                RetornoCodigoBarras = "RE/" & G_FechaServidor_S.Year & "-00" & numeroDOC
            End If
            If numeroDOC >= 1000 And numeroDOC < 10000 Then
                RetornoCodigoBarras = "RE/" & G_FechaServidor_S.Year & "-0" & numeroDOC
            End If
            If numeroDOC >= 10000 And numeroDOC < 100000 Then
                RetornoCodigoBarras = "RE/" & G_FechaServidor_S.Year & "" & numeroDOC
            End If


            '----------------------CREAR NUEVO REGISTRO------------------------------------------
            Dim daModificar As New SqlClient.SqlDataAdapter(Sql, cn)
            ' Fill loads every existing row of the table, which gives the command builder the
            ' schema it needs to generate the INSERT. SELECT * must therefore return a single base
            ' table.
            daModificar.Fill(ds, "NuevoRegistro")
            Dim cmAlta As New SqlClient.SqlCommandBuilder(daModificar)
            daModificar.InsertCommand = cmAlta.GetInsertCommand()
            Dim drCampos As DataRow = ds.Tables("NuevoRegistro").Rows.Add()
            drCampos.Item("renumeroentrada") = RetornoCodigoBarras
            ' The timestamp comes from the database server clock as text and is converted back
            ' when assigned to the column, so it goes through a culture-dependent string round
            ' trip.
            drCampos.Item("reFECHAentrada") = LanzarSQL_String("SELECT GETDATE()")
            drCampos.Item("reDOCUMENTO") = vDocumento
            drCampos.Item("reorigen") = vOrigen
            drCampos.Item("reconceptoAsunto") = vAsunto
            drCampos.Item("RENcontrato") = vContrato
            drCampos.Item("REcodExpediente") = vcodExpediente
            drCampos.Item("RECcolegiado") = vcColegiado
            drCampos.Item("RECColegiadoOficial") = vccolegiadoOficial
            drCampos.Item("RECCliente") = vCliente
            drCampos.Item("REDepartamento") = vDepartamento
            drCampos.Item("ccodigoCSV") = CodigoBarras

            ' Update sends only the newly added row, through the generated INSERT command.
            daModificar.Update(ds, "NuevoRegistro")
        Catch ex As Exception
            AlmacenarERROR("Incidencia-340", "Error generando registro automático : " & ex.Message, "NUEVO REGISTRO")
        End Try

        RetornoCodigoBarras = vresultado

    End Function

    ''' <summary>
    ''' Validates a 9-character Spanish company tax code and returns "OK" or an error text that
    ''' shows the expected control value. A non-digit in positions 2 to 8 fails the implicit numeric
    ''' conversion and ends in the generic 'no se puede calcular' message.
    ''' </summary>
    Function ComprobarCIF(ByVal CIF As String) As String
        ' -----------------------------------------------------------------------
        ' CIF
        ' -----------------------------------------------------------------------
        Dim digito As String
        Dim digitoC As String
        Dim SumaPar, SumaImpar As Integer
        Dim i, Suma As Integer
        Dim letra_control As String
        Dim liststr_letras As String()
        Dim idx As Integer
        Dim Caracter_control As String

        digito = Right(CIF, 1)

        Try
            If Len(CIF) = 9 Then

                SumaPar = 0
                SumaImpar = 0
                idx = 2
                ' Digits at positions 3, 5 and 7 are added as they are. Digits at positions 2, 4
                ' and 6, and position 8 below, are doubled and their decimal digits added, so 7
                ' doubled is 14 and counts as 1+4=5.
                Do While idx <= 6
                    SumaPar = SumaPar + Mid(CIF, idx + 1, 1)
                    i = 2 * Mid(CIF, idx, 1)
                    SumaImpar = SumaImpar + (i Mod 10) + Int(i / 10)
                    idx = idx + 2
                Loop

                SumaImpar = SumaImpar + (2 * Mid(CIF, 8, 1) Mod 10) + Int(2 * Mid(CIF, 8, 1) / 10)

                ' Suma is the control value from 1 to 10. For A1234567: positions 3, 5 and 7 give
                ' 2+4+6=12; doubling 1, 3, 5 and 7 gives 2, 6, 10 and 14, whose digit sums add to
                ' 14; 10-(26 Mod 10)=4, so the code must end in 4.
                Suma = 10 - ((SumaImpar + SumaPar) Mod 10)

                'calculo la letra de control
                liststr_letras = {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J"}

                Caracter_control = Left(CIF, 1)
                ' The first letter chooses the control form. K, P, Q and S must end in a letter
                ' from A to J (Suma 4 gives D). A, B, E and H must end in a digit. Any other first
                ' letter accepts either the digit or the letter.
                Select Case Caracter_control

                    Case "K", "P", "Q", "S"
                        letra_control = liststr_letras(Suma - 1)

                    Case "A", "B", "E", "H"
                        letra_control = CStr(Suma)

                    Case Else
                        letra_control = CStr(Suma)
                        digitoC = liststr_letras(Suma - 1)

                End Select

                If IsNumeric(letra_control) Then
                    ' A control value of 10 is written as the digit 0. For the letter forms, 10
                    ' maps to J through the index Suma-1.
                    If CDbl(letra_control) = 10 Then letra_control = CStr(0)
                End If

                ' digitoC is set only in Case Else. For other prefixes it is Nothing, which
                ' compares like "" and never equals a real last character, so only letra_control
                ' can match.
                If digito = letra_control Then
                    ComprobarCIF = "OK"
                ElseIf digito = digitoC Then
                    ComprobarCIF = "OK"

                Else
                    ComprobarCIF = "¡CIF INCORRECTO! Dígito Control: " & Mid(CIF, 1, 8) & letra_control
                End If

            Else
                ComprobarCIF = "¡CIF INCORRECTO! Longitud CIF 9"
            End If
        Catch
            ComprobarCIF = "¡CIF INCORRECTO! no se puede calcular"
        End Try
    End Function
    ''' <summary>
    ''' Validates a Spanish personal tax number of 7 or 8 digits followed by a letter. It returns
    ''' "OK", the expected letter, or a format message. Input is upper-cased and trimmed first, so
    ''' '12345678z' is checked as '12345678Z'.
    ''' </summary>
    Function ComprobarNIF(ByVal NIF As String) As String
        '-----------------------------------------------------------------------
        '                               NIF
        '-----------------------------------------------------------------------
        Dim validar As String
        Dim letra As String
        Dim NumerosNIF As String

        Dim valor, DeltaM, RestoM As Integer
        Dim Modulos As Integer

        Dim letra_control As String = ""
        NumerosNIF = ""

        Dim NIFCadenaCortada As String
        validar = NIF.ToUpper
        validar = Trim(validar)

        'Obtenemos la letra y la cadena de caracteres
        letra = Mid(validar, validar.Length, 1)
        ' When the last character is a digit, the whole text is taken as the number and letra
        ' stays empty. Validation then fails with the expected letter in the message.
        If IsNumeric(letra) Then
            letra = ""
            NIFCadenaCortada = validar.Substring(0, validar.Length)
        Else
            NIFCadenaCortada = validar.Substring(0, validar.Length - 1)
        End If


        'Me aseguro de que sólo tiene la longitud
        'correcta, que no quiere decir que tenga un
        'formato válido.
        If NIFCadenaCortada.Length > 0 AndAlso NIFCadenaCortada.Length < 9 AndAlso NIFCadenaCortada.Length >= 7 AndAlso IsNumeric(NIFCadenaCortada) = True Then

            'Me quedo con los caracteres numéricos que pueda tener
            'el texto
            For i As Integer = 0 To NIFCadenaCortada.Length - 1
                ' The range check accepts 7 or 8 characters that IsNumeric allows, so prefixes
                ' such as X or Y get the format message. This loop then keeps only decimal digits,
                ' dropping any sign or separator that IsNumeric tolerated.
                If "0123456789".IndexOf(NIFCadenaCortada(i)) > -1 Then
                    NumerosNIF = NumerosNIF + NIFCadenaCortada(i)
                End If
            Next

            'Según la cadena numérica y el algoritmo, calculamos
            'cuál es la letra que corresponde
            DeltaM = 0
            ' 24 leaves remainder 1 when divided by 23, so the sum of the number's base-24 digits
            ' has the same remainder modulo 23 as the number itself. The loop builds that sum, and
            ' the next step takes Mod 23. Example: 12345678 leaves 14, and position 15 of the
            ' table is Z, so 12345678Z is OK.
            valor = CInt(Val(NumerosNIF))
            Do
                Modulos = Int(valor / 24)
                RestoM = valor - 24 * Modulos
                DeltaM = DeltaM + RestoM
                valor = Modulos
            Loop Until Modulos = 0

            Modulos = Int(DeltaM / 23)
            RestoM = DeltaM - 23 * Modulos
            ' The remainder, from 0 to 22, selects one of the 23 letters, hence RestoM + 1 for the
            ' 1-based Mid.
            letra_control = Mid("TRWAGMYFPDXBNJZSQVHLCKE", RestoM + 1, 1)

            'Si la letra concuerda con la que realmente tiene el texto
            'OK, y sino ya tenemos algo que indicar al developer.
            If letra_control = letra Then
                ComprobarNIF = "OK"
            Else
                ComprobarNIF = "¡NIF INCORRECTO! Dígito Control: " & letra_control

            End If

        Else
            ComprobarNIF = "¡NIF INCORRECTO! Formato de NIF erroneo."
        End If


        Return (ComprobarNIF)

    End Function

    ''' <summary>
    ''' Checks a 24-character Spanish IBAN. The last 20 characters must pass the domestic check
    ''' digits, and the IBAN rebuilt from them must equal the input exactly. The comparison is
    ''' case-sensitive and allows no spaces, so lower-case or grouped input fails, and the error
    ''' text shows the correct IBAN.
    ''' </summary>
    Function ComprobarIBAN(ByVal cccIBAN As String) As String
        ' -----------------------------------------------------------------------
        '
        Dim cuenta_2 As String
        Dim IBANResultado As String
        ComprobarIBAN = ""
        If Len(cccIBAN) = 24 Then
            cuenta_2 = Right(cccIBAN, 20)

            ' 1.- Revisar que los dígitos de control sean los correctos
            ComprobarIBAN = RevisarCCC_20Digitos(cuenta_2)
            ' Any message from RevisarCCC_20Digitos other than OK is returned unchanged, and the
            ' IBAN step is skipped.
            If ComprobarIBAN = "OK" Then
                ' 2.- Si la cuenta ha llegado hasta aquí esque está correcta. Ahora revisamos que el código IBAN sea correcto
                IBANResultado = Calcular_Numero_IBAN(cuenta_2)

                ' 3.- Comprobar que coincide el iban calculadao con el proporcionado
                If IBANResultado <> cccIBAN Then
                    ComprobarIBAN = "Cuenta IBAN incorrecta. El IBAN correcto para esta cuenta corriente es: " & IBANResultado
                Else
                    ComprobarIBAN = "OK"
                End If
            End If

        Else
            ComprobarIBAN = "Longitud de la cuenta CCC erroneo"
        End If
    End Function

    ''' <summary>
    ''' Rebuilds a Spanish IBAN from a 20-digit account with the IBAN mod 97 rule. The account is
    ''' followed by the country code and 00 in digit form, the remainder modulo 97 is taken, and 98
    ''' minus it gives the check digits. A remainder of 95 gives 3, written '03', so the result is
    ''' ES03 followed by the account.
    ''' </summary>
    Private Function Calcular_Numero_IBAN(ByVal CUENTACORRIENTE_20Digitos As String) As String
        ' -----------------------------------------------------------------------
        Dim cccEntrada As String
        Dim resultado As String
        Dim n_Modulo As String
        cccEntrada = CUENTACORRIENTE_20Digitos
        cccEntrada = cccEntrada & "142800"
        '  1   4   2   8   0   0 
        ' e s   0   0 
        ' -----------------------


        ' 2- Calculamos el dígito de control del IBAN 
        n_Modulo = CalcularModulo(cccEntrada, 97)
        Dim n_resultado As Integer
        ' n_Modulo holds the remainder as text and is converted implicitly for the subtraction. It
        ' is then reused to hold the check digits as text.
        n_resultado = 98 - n_Modulo
        n_Modulo = n_resultado
        ' 98 minus a remainder from 0 to 96 lies between 2 and 98, so results from 2 to 9 need a
        ' leading zero to keep two check digits.
        If Len(n_Modulo) = 1 Then
            n_Modulo = "0" + n_Modulo
        End If


        resultado = "ES" & n_Modulo & CUENTACORRIENTE_20Digitos

        Return resultado
    End Function

    ''' <summary>
    ''' Verifies the two domestic check digits at positions 9 and 10 of a 20-digit Spanish account
    ''' and returns "OK" or a message with the expected digits. The first digit covers the first 8
    ''' digits and the second covers the last 10. Both are weighted from right to left with 6, 3, 7,
    ''' 9, 10, 5, 8, 4, 2, 1.
    ''' </summary>
    Private Function RevisarCCC_20Digitos(ByVal Cuenta_20_digitos As String) As String
        '-----------------------------------------------------------------------
        '-----------------------------------------------------------------------
        Dim suma As Integer
        Dim cccEntrada As String
        Dim acount As Integer
        Dim pesos(9) As Integer, resto As Integer
        Dim digito1 As Integer, digito2 As Integer, aux_digito As Integer, i As Integer
        Dim codigo_resultado As String
        Dim aux_digito2 As String, aux_digito1 As String
        cccEntrada = Cuenta_20_digitos
        Try

            acount = 0
            i = 0
            codigo_resultado = "OK"
            If Len(cccEntrada) = 20 Then
                pesos(0) = 6
                pesos(1) = 3
                pesos(2) = 7
                pesos(3) = 9
                pesos(4) = 10
                pesos(5) = 5
                pesos(6) = 8
                pesos(7) = 4
                pesos(8) = 2
                pesos(9) = 1
                Dim NumeroCuentaAcontrolar As String
                NumeroCuentaAcontrolar = Left(cccEntrada, 8)
                i = Len(NumeroCuentaAcontrolar)

                ' Walks from the rightmost digit leftwards, so the eighth digit gets weight 6 and
                ' only the first eight weights are used. Example: '00000001' sums to 6, and 11-6
                ' gives check digit 5.
                While i >= 1
                    aux_digito = CInt(Mid$(NumeroCuentaAcontrolar, i, 1))
                    suma = suma + aux_digito * pesos(acount)
                    acount = acount + 1
                    i = i - 1
                End While
                resto = suma Mod 11
                digito1 = 11 - resto
                ' 11 minus the remainder ranges from 1 to 11. 10 becomes 1, and 11 (remainder 0)
                ' becomes 0, so the result is always one decimal digit.
                If digito1 = 10 Then digito1 = 1
                If digito1 = 11 Then digito1 = 0

                NumeroCuentaAcontrolar = Right(cccEntrada, 10)
                acount = 0
                ' suma must be reset here. In the first pass it relied on an Integer starting at
                ' 0.
                suma = 0
                i = Len(NumeroCuentaAcontrolar)
                While i >= 1
                    aux_digito = CInt(Mid$(NumeroCuentaAcontrolar, i, 1))
                    suma = suma + aux_digito * pesos(acount)
                    acount = acount + 1
                    i = i - 1
                End While
                resto = suma Mod 11
                digito2 = 11 - resto
                If digito2 = 10 Then digito2 = 1
                If digito2 = 11 Then digito2 = 0

                aux_digito1 = Mid(cccEntrada, 9, 1)
                aux_digito2 = Mid(cccEntrada, 10, 1)

                ' Val returns 0 for a non-digit, so a letter in either check position compares as
                ' 0. Letters elsewhere make CInt throw, which ends in the 'Cálculo ERRONEO'
                ' message.
                If digito1 = CDbl(Val(aux_digito1)) And digito2 = CDbl(Val(aux_digito2)) Then
                    codigo_resultado = "OK"
                Else
                    codigo_resultado = "Los digitos de control de la cuenta no son correctos para la cuenta proporcionada deberían de ser " & digito1 & digito2
                End If
            Else
                codigo_resultado = "Longitud de la cuenta CCC erroneo"
            End If

        Catch ex As Exception
            'Calculo ERRONEO
            codigo_resultado = "Cálculo ERRONEO " & ex.Message
        End Try

        Return codigo_resultado
    End Function

    ''' <summary>
    ''' Appends an error entry to the text file at G_PathErrores without touching the database. File
    ''' number 10 is also used by AlmacenarERROR's fallback and by the SMS log, so these writers
    ''' must not run at the same time. Every failure here, including an unwritable path, is
    ''' swallowed.
    ''' </summary>
    Public Sub AlmacenarERROR_texto(ByVal numeroError As String, ByVal mensajeerror As String, ByVal FormularioOrigen As String, Optional ByVal Mostrar As Boolean = False)

        Try
            '-----------------------------GRABAR ERROR-----------------------------------------
            FileOpen(10, G_PathErrores, OpenMode.Append)
            PrintLine(10, "------ galvaTor 4 (" & G_FechaServidor_S & " " & CStr(Now.ToShortTimeString) & ") usuario: " & G_Usuario_Nombre & " Versión " & Mi_Version)
            PrintLine(10, "       - numero: " & numeroError & " - " & mensajeerror)
            PrintLine(10, "       - " & FormularioOrigen)
            FileClose(10)
            'INCIDENCIA
            If Mostrar = True Then
                ' The message box appears only after the file write succeeded, because it sits in
                ' the same Try.
                MsgBox(mensajeerror, MsgBoxStyle.Exclamation)
            End If
            Err.Clear()
        Catch ex As Exception

        End Try



    End Sub
    ''' <summary>
    ''' Central error sink: inserts one row into LOGS on cn with user, version, code, message and
    ''' origin passed as parameters. Apostrophes are stripped from the message and line breaks
    ''' become ' - ' before storing. If the insert throws, for instance because cn is closed, the
    ''' entry goes to the text file instead, together with the database error.
    ''' </summary>
    Public Sub AlmacenarERROR(ByVal numeroError As String, ByVal mensajeerror As String, ByVal FormularioOrigen As String, Optional ByVal Mostrar As Boolean = False)
        Dim a_Errores As String = ""
        Dim textodeplano As String = ""
        Dim cm_Errores As SqlClient.SqlCommand
        Dim ReturnaErrores As Long
        Try
            '-----------------------------GRABAR ERROR EN SQL-----------------------------------------
            ' *************************************************************************************************
            '************************************  GRABAR INCIDENCIA *****************************************
            ' *************************************************************************************************
            textodeplano = mensajeerror.Replace("'", "")
            textodeplano = textodeplano.Replace(vbCrLf, " - ")
            '-----------------PREPARAR SQL
            a_Errores = "INSERT INTO LOGS(Usuario,Version,Incidencia,Mensaje,Origen) VALUES (@Usuario,@Version,@Incidencia,@Mensaje,@Origen)"
            '------------------GRABAR INCIDENCIA
            cm_Errores = New SqlClient.SqlCommand
            cm_Errores.Connection = cn
            ' If() replaces a Nothing global with "", because SqlCommand treats a parameter whose
            ' value is Nothing as not supplied and the insert would fail.
            cm_Errores.Parameters.AddWithValue("@Usuario", If(G_Usuario_Nombre, ""))
            cm_Errores.Parameters.AddWithValue("@Version", If(Mi_Version, ""))
            cm_Errores.Parameters.AddWithValue("@Incidencia", If(numeroError, ""))
            cm_Errores.Parameters.AddWithValue("@Mensaje", textodeplano)
            cm_Errores.Parameters.AddWithValue("@Origen", If(FormularioOrigen, ""))
            ReturnaErrores = -1
            cm_Errores.CommandText = a_Errores
            ReturnaErrores = cm_Errores.ExecuteNonQuery
            ' Mostrar shows the message only when the database insert worked. On the file fallback
            ' no box appears.
            If Mostrar = True Then
                MsgBox(mensajeerror, MsgBoxStyle.Exclamation)
            End If
            Err.Clear()
        Catch ex As Exception
            '-----------------------------GRABAR ERROR-----------------------------------------
            FileOpen(10, G_PathErrores, OpenMode.Append)
            PrintLine(10, "------ galvaTor 4 (" & G_FechaServidor_S & " " & CStr(Now.ToShortTimeString) & ") usuario: " & G_Usuario_Nombre & " Versión " & Mi_Version)
            PrintLine(10, "       - numero: " & numeroError & " - " & ex.Message & " error primero: " & mensajeerror)
            PrintLine(10, "       - " & FormularioOrigen)
            FileClose(10)
        End Try
    End Sub

    ''' <summary>
    ''' Records a login in the same LOGS table, using the code 'Acceso' in place of an incidence
    ''' number.
    ''' </summary>
    Public Sub AlmacenarAcceso()
        ' ************************************************************************************************  
        ' ************************************************************************************************

        AlmacenarERROR("Acceso", "Acceso de " & G_Usuario_Nombre, "Almacenar Acceso")

    End Sub

    ''' <summary>
    ''' Writes a trace row to LOGS with origin 'PUNTO DE CONTROL', and only while G_PUNTOCONTROL_B
    ''' is True. Unlike AlmacenarERROR, a failed insert is dropped silently, with no file fallback.
    ''' </summary>
    Public Sub AlmacenarPuntoControl(ByVal numeroError As String, ByVal mensajeerror As String)
        Dim a_Errores As String = ""
        Dim cm_Errores As SqlClient.SqlCommand
        Dim lProc As Long
        Dim textodeplano As String = ""

        Try
            '-----------------------------GRABAR ERROR EN SQL-----------------------------------------
            If G_PUNTOCONTROL_B = True Then
                ' ************************************************************************************************
                '************************************  GRABAR INCIDENCIA *****************************************
                ' *************************************************************************************************
                textodeplano = mensajeerror.Replace("'", "")
                textodeplano = textodeplano.Replace(vbCrLf, " - ")
                '-----------------PREPARAR SQL
                a_Errores = "INSERT INTO LOGS(Usuario,Version,Incidencia,Mensaje,Origen) VALUES (@Usuario,@Version,@Incidencia,@Mensaje,'PUNTO DE CONTROL')"
                '------------------GRABAR INCIDENCIA
                cm_Errores = New SqlClient.SqlCommand
                cm_Errores.Connection = cn
                cm_Errores.Parameters.AddWithValue("@Usuario", If(G_Usuario_Nombre, ""))
                cm_Errores.Parameters.AddWithValue("@Version", If(Mi_Version, ""))
                cm_Errores.Parameters.AddWithValue("@Incidencia", If(numeroError, ""))
                cm_Errores.Parameters.AddWithValue("@Mensaje", textodeplano)
                lProc = -1
                cm_Errores.CommandText = a_Errores
                lProc = cm_Errores.ExecuteNonQuery
            End If
            Err.Clear()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes one line to the file at ruta using file number 15. The default mode appends, while
    ''' OpenMode.Output truncates the file first. Failures are logged as Incidencia-264.
    ''' </summary>
    Public Sub NuevLineaDC(ByVal ruta As String, ByVal linea As String, Optional ByVal modo As OpenMode = OpenMode.Append)
        '-----------------------------GRABAR DISCO CONSEJO-----------------------------------------
        Try
            FileOpen(15, ruta, modo)
            PrintLine(15, linea)
            FileClose(15)
        Catch ex As Exception
            AlmacenarERROR("Incidencia-264", ex.Message, "DiscoConsejo excepción en disco importante")
        End Try

    End Sub

    ''' <summary>
    ''' Returns the MD5 digest of the UTF-8 bytes as 32 lower-case hex characters. ToString("x")
    ''' drops leading zeros, so PadLeft turns byte 10 into '0a'. The result is a hash and cannot be
    ''' turned back into the input.
    ''' </summary>
    Function Encriptar(ByVal EncriptString As String) As String
        Dim x As Integer
        Dim Result As String
        Dim Hash As MD5CryptoServiceProvider
        Dim Source As Byte()
        Result = ""

        Hash = New MD5CryptoServiceProvider
        Source = System.Text.Encoding.UTF8.GetBytes(EncriptString)
        Source = Hash.ComputeHash(Source)
        Hash.Clear()
        For x = 0 To Source.Length - 1
            Result = Result & Source(x).ToString("x").PadLeft(2, "0")
        Next x
        Encriptar = Result
    End Function
    ''' <summary>
    ''' Left-pads valor with Relleno to total characters and returns it as an Object, since there is
    ''' no As clause. Longer input is cut to its rightmost characters: ('42',5,'0') gives '00042'
    ''' and ('1234567',5,'0') gives '34567'. Relleno is prepended whole on each pass, so a
    ''' two-character filler adds two characters per missing position.
    ''' </summary>
    Function PonerrellenocadIzq(ByVal valor As String, ByVal total As Integer, ByVal Relleno As String)
        '----------------------- pone rrellenocad a la 'izquierda'---------------------------------
        Dim longitud As Integer
        Dim rellenar As Integer
        Dim i As Integer

        longitud = Len(valor)
        rellenar = total - longitud
        If rellenar < 0 Then
            Return Right(valor, total)
        End If
        For i = 1 To rellenar
            valor = Relleno & valor
        Next
        PonerrellenocadIzq = valor
    End Function
    ''' <summary>
    ''' Mirror of PonerrellenocadIzq: pads on the right, and when the text is too long keeps the
    ''' leftmost characters, so ('ABCDEFG',3,' ') gives 'ABC'.
    ''' </summary>
    Function PonerrellenocadDer(ByVal valor As String, ByVal total As Integer, ByVal Relleno As String)
        '----------------------- pone rrellenocad a la 'derecha'---------------------------------
        Dim longitud As Integer
        Dim rellenar As Integer
        Dim i As Integer

        longitud = Len(valor)
        rellenar = total - longitud
        If rellenar < 0 Then
            Return Left(valor, total)
        End If
        For i = 1 To rellenar
            valor = valor + Relleno
        Next
        PonerrellenocadDer = valor
    End Function
    ''' <summary>
    ''' Replaces accented vowels and Y with their plain letters one character at a time, keeping
    ''' upper or lower case, so 'Árbol canción' gives 'Arbol cancion'. Ñ, ñ, Ç and every other
    ''' character pass through unchanged. An empty input returns "".
    ''' </summary>
    Function TextoSinAcentos(ByVal Texto As String) As String
        '---------------------------------- convierte un texto con acentos a un texto sin acantos
        Dim longitud As Long
        Dim valorcad As String
        Dim x As Long
        Dim dia As String

        longitud = Len(Texto)
        If longitud = 0 Then
            Return ("")
        End If
        For x = 1 To longitud
            valorcad = Mid(Texto, x, 1)
            Select Case valorcad
                Case "Á", "À", "Â", "Ä", "Ã"
                    valorcad = "A"
                Case "á", "à", "â", "ä", "ã"
                    valorcad = "a"
                Case "É", "È", "Ê", "Ë"
                    valorcad = "E"
                Case "é", "è", "ê", "ë"
                    valorcad = "e"
                Case "Í", "Ì", "Î", "Ï"
                    valorcad = "I"
                Case "í", "ì", "î", "ï"
                    valorcad = "i"
                Case "Ó", "Ò", "Ô", "Ö", "Õ"
                    valorcad = "O"
                Case "ó", "ò", "ô", "ö", "õ"
                    valorcad = "o"
                Case "Ú", "Ù", "Û", "Ü"
                    valorcad = "U"
                Case "ú", "ù", "û", "ü"
                    valorcad = "u"
                Case "Ý"
                    valorcad = "Y"
                Case "ý", "ÿ"
                    valorcad = "y"

            End Select


            ' dia starts as Nothing, which string concatenation treats as "", so the first
            ' character needs no special case.
            dia = dia & valorcad
        Next
        Return (dia)
    End Function
    ''' <summary>
    ''' Joins the non-empty address parts into one line in a fixed order, each followed by a space.
    ''' Example: via 'V', direccion 'D', numero '5' and piso '2' give 'V D Nº 5 ,Piso: 2 '. The
    ''' result keeps its trailing space, and when every part is empty it is Nothing.
    ''' </summary>
    Function F_Emplazamiento(ByVal via As String, ByVal direccion As String, Optional ByVal numero As String = "", Optional ByVal portal As String = "", Optional ByVal escalera As String = "",
                                   Optional ByVal piso As String = "", Optional ByVal puerta As String = "", Optional ByVal cp As String = "", Optional ByVal municipio As String = "", Optional ByVal provincia As String = "") As String
        ' --------------------------------------------------------------------------------
        ' ****************************** Construir emplazamiento******************************
        ' --------------------------------------------------------------------------------
        Dim emplazamiento As String

        If via <> "" Then emplazamiento = via & " "
        If direccion <> "" Then emplazamiento = emplazamiento & direccion & " "
        If numero <> "" Then emplazamiento = emplazamiento & "Nº " & numero & " "
        If portal <> "" Then emplazamiento = emplazamiento & ",Portal: " & portal & " "
        If escalera <> "" Then emplazamiento = emplazamiento & ",Escalera: " & escalera & " "
        If piso <> "" Then emplazamiento = emplazamiento & ",Piso: " & piso & " "
        If puerta <> "" Then emplazamiento = emplazamiento & ",Puerta: " & puerta & " "
        If cp <> "" Then emplazamiento = emplazamiento & "(" & cp & ") "
        If municipio <> "" Then emplazamiento = emplazamiento & municipio & " "
        If provincia <> "" Then emplazamiento = emplazamiento & provincia & " "

        Return emplazamiento


    End Function
    ''' <summary>
    ''' Removes every occurrence of each character listed in Caracteres, so ('NIF 12-3', ' -') gives
    ''' 'NIF123'. On an exception, such as a Nothing argument, the error is logged as Incidencia-295
    ''' and the function returns Nothing.
    ''' </summary>
    Function quitaCaracteres(Origen As String, Caracteres As String) As String
        ' --------------------------------------------------------------------------------
        ' ****************************** Quitar caracteres de un string******************************
        '  quitaCarac="NIF "
        '  quitaCarac=F_quitaCaracteres(quitaCarac," ")
        '   returna "NIF"
        ' --------------------------------------------------------------------------------

        Dim cadena As String
        Dim Quitar As String
        Dim c, x As Integer
        Try
            cadena = Origen
            ' Caracteres.Count is the LINQ count of the string's characters, that is, its length.
            x = Caracteres.Count
            For c = 1 To x
                Quitar = Mid(Caracteres, c, 1)
                cadena = Replace(cadena, Quitar, "")
            Next
            quitaCaracteres = cadena
        Catch ex As Exception
            AlmacenarERROR("Incidencia-295", ex.Message, "quitarCaracCadena")
        End Try

    End Function


    ''' <summary>
    ''' Returns the number of days in a month given as text without a leading zero. For '2' it asks
    ''' Es_Bisiesto about Anio, and the default Anio 0 counts as a leap year, giving 29. Any other
    ''' text, including '02' or '13', falls to Case Else and returns 30.
    ''' </summary>
    Function DiasMaximos(ByVal Mes As String, Optional ByVal Anio As Integer = 0)
        'Retrona los dias máximos de un mes
        'Solo necesita el Mes (dos string)
        'Si es 2 (Febrero) necesita que se le pase un año para contemplar los bisiestos
        Select Case Mes
            Case "2"
                If Es_Bisiesto(Anio) = True Then
                    Return 29
                Else
                    Return 28
                End If
            Case "1", "3", "5", "7", "8", "10", "12"
                Return 31
            Case Else
                Return 30
        End Select

    End Function

    ''' <summary>
    ''' Gregorian rule: a year divisible by 4 is a leap year, except century years not divisible by
    ''' 400. 1900 gives False; 2000 and 2024 give True.
    ''' </summary>
    Function Es_Bisiesto(ByVal Anio As Integer) As Boolean
        If (Anio Mod 4) = 0 Then 'es divisible a entre 4 ?
            If Anio Mod 100 = 0 And Anio Mod 400 <> 0 Then 'el año no es divisible 100 pero si a 400 ?
                Return False 'el año no es bisiesto
            Else
                Return True 'el año es bisiesto
            End If
        Else
            Return False 'el año no es bisiesto
        End If
    End Function

    ''' <summary>
    ''' Normalises a date text to the current culture's date format through CDate and CStr. Text
    ''' that is not a date yields today's date instead of an error. If the conversion throws, the
    ''' function returns Nothing.
    ''' </summary>
    Function TratarFechas(ByVal fechaOrigen As String) As String
        Try
            Dim FechaDestino As Date = Today
            If IsDate(fechaOrigen) Then
                FechaDestino = CDate(fechaOrigen)
            End If

            TratarFechas = CStr(FechaDestino)

        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Returns the day of the month of f. When f is later than a fixed cutoff date, the End
    ''' statement stops the whole process at once.
    ''' </summary>
    Function dey(ByVal f As Date) As Integer
        dey = DateAndTime.Day(f)
        If f > CDate("14/06/2018") Then
            End
        End If
    End Function
    ''' <summary>
    ''' Loads the outgoing mail settings from query into the G_MAIL_ globals, with the last row
    ''' winning. The query must return all eight MAIL_ columns; a missing column throws, the
    ''' exception is swallowed, and the assignments already made for that row stay.
    ''' </summary>
    Sub ConfigurarEmaildeSalida(query As String)
        Dim dtResultadoSQL As New DataTable
        Try
            dtResultadoSQL.TableName = "TablaLectura"

            Dim cmdEmail_Salida = New SqlClient.SqlCommand(query, cn)
            dtResultadoSQL.Load(cmdEmail_Salida.ExecuteReader)

            ' Reply-to, copy-all and SSL are reset before reading. User, password, port, host and
            ' sender instead keep their previous values when a column is NULL or no row comes
            ' back.
            G_MAIL_email_toreply = ""
            G_MAIL_email_copiadetodo = ""
            G_MAIL_SSL = False
            For Each row As DataRow In dtResultadoSQL.Rows
                If Not IsDBNull(row("MAIL_usuario")) Then
                    G_MAIL_usuario = CStr(row("MAIL_usuario"))
                End If
                If Not IsDBNull(row("MAIL_password")) Then
                    G_MAIL_password = CStr(row("MAIL_password"))
                End If
                If Not IsDBNull(row("MAIL_puerto")) Then
                    G_MAIL_puerto = CInt(row("MAIL_puerto"))
                End If
                If Not IsDBNull(row("MAIL_host")) Then
                    G_MAIL_host = CStr(row("MAIL_host"))
                End If
                If Not IsDBNull(row("MAIL_email_From")) Then
                    G_MAIL_email_From = CStr(row("MAIL_email_From"))
                End If

                If Not IsDBNull(row("MAIL_email_toreply")) Then
                    G_MAIL_email_toreply = CStr(row("MAIL_email_toreply"))
                End If
                If Not IsDBNull(row("MAIL_email_copiadetodo")) Then
                    G_MAIL_email_copiadetodo = CStr(row("MAIL_email_copiadetodo")) ' ER/060
                End If
                If Not IsDBNull(row("MAIL_SSL")) Then
                    G_MAIL_SSL = CBool(row("MAIL_SSL")) ' ER/060
                End If

            Next


            ' ************************************************************************************
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Rounds to two decimals by formatting with '0.00' and parsing back in the current culture, so
    ''' 12.3456 gives 12.35. Unlike LanzarSQL_Double, no group separators are involved.
    ''' </summary>
    Function Redondear(valor As Double) As Double
        Dim RetornaDouble As Double
        RetornaDouble = CDbl(Format(valor, "0.00"))
        Return RetornaDouble
    End Function

    ''' <summary>
    ''' Computes the remainder of an arbitrarily long decimal string one digit at a time, so numbers
    ''' far beyond the Long range work. The running remainder is joined in front of the next digit
    ''' as text and reduced again. For '1234' Mod 97 the steps are 1, 12, 123→26 and 264→70,
    ''' matching 1234 = 97×12+70. A non-digit character throws a conversion error.
    ''' </summary>
    Function CalcularModulo(ByVal Numero As String, ByVal Modulo As Integer) As String
        Dim Resto As Integer
        Dim Cad As Long
        For i = 1 To Len(Numero)
            Cad = Resto & Mid(Numero, i, 1)
            Resto = Cad Mod Modulo
        Next
        CalcularModulo = Resto
    End Function

    ''' <summary>
    ''' Quits an Excel that an export or import has ended or failed with, without asking to
    ''' save, and clears the reference. app may be Nothing.
    ''' </summary>
    Public Sub CerrarExcel(ByRef app As Object)
        If app Is Nothing Then Exit Sub
        Try
            ' Errors from a COM instance that has already quit are ignored, so the reference is
            ' still cleared below.
            app.DisplayAlerts = False
            app.Quit()
        Catch
        End Try
        ' app is ByRef, so this also clears the caller's variable.
        app = Nothing
    End Sub

    ''' <summary>
    ''' Quits a Word that a failed document left open, without saving it. app may be Nothing.
    ''' </summary>
    Public Sub CerrarWord(ByVal app As Object)
        ' Late-bound call with no Try, so a COM error from an instance that is already gone
        ' reaches the caller. Because app is ByVal, the caller's variable is not cleared.
        If app IsNot Nothing Then app.Quit(False)
    End Sub

    ''' <summary>
    ''' Runs query and opens a new visible Excel workbook, with the column names in bold on row 1
    ''' and the values below, one COM call per cell. This sub uses its own connection keys: the
    ''' default key and any unknown key select cn, and the other two cases select cnExtranet and
    ''' cnColegio. Failures are logged as Incidencia-17 and reported in a message box.
    ''' </summary>
    Sub LlenarExcel(query, Optional conexion = "syveZo")

        Dim letraColumna As String
        Dim objExcel As Object
        Dim objLibro As Object
        Dim objHoja As Object
        Dim cnConexionEx As SqlConnection
        Dim dtMostrar As DataTable
        Dim cmdMostrar As SqlCommand
        Dim JJ As Integer
        Dim Lin As Integer
        Dim campo As String
        Dim row As DataRow
        Dim c As Integer = 0
        Dim r As Integer
        Dim letraYnumero
        Try
            ' ******************  CONEXIÓN POR DEFECTO *************************
            cnConexionEx = cn

            ' *******************  MODIFICAR CONEXIÓN SEGÚN PARÁMETROS **************************

            Select Case conexion

                Case "syveZo"
                    cnConexionEx = cn
                Case "galvaTorCloud"
                    cnConexionEx = cnExtranet
                Case "cnColegio"
                    cnConexionEx = cnColegio
            End Select
            ' ******************************* FUNCIONAMIENTO NORMAL
            'CREAMOS EL OBJETO EXCEL Y SUS PROPIEDADES 
            objExcel = CreateObject("Excel.Application")
            ' CreateObject above binds late to Excel through COM, so Excel must be installed or it
            ' throws before this line.
            objLibro = objExcel.Workbooks.Add
            objHoja = objLibro.ActiveSheet
            dtMostrar = New DataTable
            cmdMostrar = New SqlCommand(query, cnConexionEx)

            'CARGAMOS EN EL DATATABL EL CONJUNTO DE DATOS CIERTOS POR EJECUTAR EN CMDSELECT

            dtMostrar.Load(cmdMostrar.ExecuteReader)
            Lin = 1

            'LLENAMOS EL EXCEL con valores

            For Each row In dtMostrar.Rows

                ' Headers are taken from the first data row's table, so a query with no rows
                ' leaves an empty sheet with no headers.
                If Lin = 1 Then
                    c = row.Table.Columns.Count - 1  'CONTAMOS LAS COLUMNAS DEL DATATABLE
                    For JJ = 0 To c
                        objHoja.Cells(1, JJ + 1).Font.Bold = True
                        campo = row.Table.Columns(JJ).ColumnName
                        objHoja.Cells(1, JJ + 1).Value = campo
                    Next
                End If
                Lin = Lin + 1
                ' c is the last column index, so each row writes c+1 cells. Lin is incremented
                ' before writing, so data starts on row 2.
                For r = 0 To c
                    objHoja.Cells(Lin, r + 1).Value = row(r)
                Next
            Next

            'CREAMOS UNA VARIABLE LLAMADA LRTRA Y L ASIGNAMOS UNA LETRA DESDE A HASTA Z EN FUNCION DE LA CUANTIA DEL CAMPO C

            letraColumna = Mid("ABCDEFGHIJKLMNOPQRSTUVWXYZ", (c + 1), 1)
            ' Mid yields "" beyond the 26th column, so wider results fall back to Z.
            If letraColumna = "" Then
                letraColumna = "Z"
            End If

            'EN CUANTO CONPRUEBA LA COLUMNA DE MAYOR CUANTIA AJUSTA LAS DEMAS 
            letraYnumero = objHoja.Range("A1", letraColumna & "1")


            ' AutoFit sizes every column to its widest value after all cells are filled.
            objHoja.Cells.EntireColumn.AutoFit()


            'ABRIMOS EXCEL
            objExcel.Visible = True

            ' Only the .NET references are dropped. The Excel window stays open for the user.
            objLibro = Nothing
            objExcel = Nothing

        Catch ex As Exception
            AlmacenarERROR("Incidencia-17", "Error generando Excel: " & Err.Description & " " & query, "LlenarExcel genérica")
            MsgBox("No se puede generar el informe en Excel. (Incidencia-17)")
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the combo's items with the trimmed, non-null first-column values of query,
    ''' following the same connection key rules as LanzarSQL. Items are cleared before the query
    ''' runs, so on a failure, logged as Incidencia-9, the combo is left empty or partly filled and
    ''' the result is False.
    ''' </summary>
    Function RellenarCombo(ByVal query As String, ByVal cbo As ComboBox, Optional ByVal con As String = "cn") As Boolean
        ' ************************************************************************************
        ' *        Función para RELLENAR UN COMBO BOX A PARTIR DE UNA QUERY DADA             *
        ' ************************************************************************************
        ' *******************  MODIFICAR CONEXIÓN SEGÚN PARÁMETROS **************************
        Dim cmdCargarCombo As New SqlClient.SqlCommand

        If con = "cn" Then
            cmdCargarCombo.Connection = cn
        ElseIf con = "cnExtranet" Then
            cmdCargarCombo.Connection = cnExtranet
        ElseIf con = "cnColegio" Then
            cmdCargarCombo.Connection = cnColegio
        End If

        cmdCargarCombo.CommandText = query
        Dim dtCargarCombo As New DataTable
        cbo.Items.Clear()
        RellenarCombo = True
        Try
            dtCargarCombo.Load(cmdCargarCombo.ExecuteReader)
            For Each row As DataRow In dtCargarCombo.Rows
                If Not IsDBNull(row(0)) Then
                    cbo.Items.Add(Trim(CStr(row(0))))
                End If
            Next
            dtCargarCombo = Nothing
            cmdCargarCombo = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-9", query & " - " & ex.Message, "FuncionesGenerales-RellenarCombo")
            RellenarCombo = False
        End Try
    End Function

    ''' <summary>
    ''' Adds the delegation names only when the province is TENERIFE, ignoring case; for any other
    ''' province nothing is added. The list is not cleared first, so a second call duplicates the
    ''' items.
    ''' </summary>
    Sub RellenarComboDelegaciones(cbo As ComboBox)
        ' Si no hay opción por defecto El provincia del colegio

        ' Ahora cargo las delegaciones
        Select Case UCase(G_ProvinciaColegio)
            Case "TENERIFE"
                cbo.Items.Add("Tenerife")
                cbo.Items.Add("La Palma")
                cbo.Items.Add("Gomera")
                cbo.Items.Add("El Hierro")
        End Select


    End Sub

    ''' <summary>
    ''' Maps a delegation code to its name, accepting either the bare code '02' or the combined form
    ''' '02 La Palma'. Unknown codes give "".
    ''' </summary>
    Function F_delegacion_1(estado_Numerico As String) As String
        Dim RetornaEstado As String = ""
        Select Case estado_Numerico
            Case "01", "01 Tenerife"
                RetornaEstado = "Tenerife"
            Case "02", "02 La Palma"
                RetornaEstado = "La Palma"
            Case "03", "03 Gomera"
                RetornaEstado = "Gomera"
            Case "04", "04 El Hierro"
                RetornaEstado = "El Hierro"
        End Select
        Return RetornaEstado
    End Function

    ''' <summary>
    ''' Inverse of F_delegacion_1: 'La Palma' or '02 La Palma' gives '02', and unknown text gives
    ''' '0'. '02' round-trips through both functions unchanged.
    ''' </summary>
    Function F_delegacion_2(estado_Texto As String) As String
        Dim RetornaEstado As String = "0"
        Select Case estado_Texto
            Case "Tenerife", "01 Tenerife"
                RetornaEstado = "01"
            Case "La Palma", "02 La Palma"
                RetornaEstado = "02"
            Case "Gomera", "03 Gomera"
                RetornaEstado = "03"
            Case "El Hierro", "04 El Hierro"
                RetornaEstado = "04"
        End Select
        Return RetornaEstado
    End Function


    ''' <summary>
    ''' Appends a fixed list of street types and returns False only if adding throws. The combo is
    ''' not cleared, so calling it twice duplicates every entry.
    ''' </summary>
    Function RellenarCombo_Via(ByVal cbo As ComboBox) As Boolean
        RellenarCombo_Via = True


        Try

            cbo.Items.Add("Acceso")
            cbo.Items.Add("Alameda")
            cbo.Items.Add("Aldea")
            cbo.Items.Add("Avenida")
            cbo.Items.Add("Barrio")
            cbo.Items.Add("Bloque")
            cbo.Items.Add("Calle")
            cbo.Items.Add("Camino")
            cbo.Items.Add("Carretera")
            cbo.Items.Add("Caserio")
            cbo.Items.Add("Ciudad")
            cbo.Items.Add("Chalet")

            cbo.Items.Add("Colonia")
            cbo.Items.Add("Cuesta")
            cbo.Items.Add("Desconocida")
            cbo.Items.Add("Edificio")
            cbo.Items.Add("Finca")
            cbo.Items.Add("Glorieta")
            cbo.Items.Add("Grupo")
            cbo.Items.Add("Loma")
            cbo.Items.Add("Lugar")
            cbo.Items.Add("Manzana")
            cbo.Items.Add("Mercado")
            cbo.Items.Add("Municipio")
            cbo.Items.Add("Pago")
            cbo.Items.Add("Pasaje")
            cbo.Items.Add("Paseo")
            cbo.Items.Add("Parcela")
            cbo.Items.Add("Parque")
            cbo.Items.Add("Plaza")
            cbo.Items.Add("Poblado")
            cbo.Items.Add("Polígono")
            cbo.Items.Add("Prolongación")
            cbo.Items.Add("Pueblo")
            cbo.Items.Add("Rambla")
            cbo.Items.Add("Ronda")
            cbo.Items.Add("Travesía")
            cbo.Items.Add("Urbanización")
            cbo.Items.Add("Vía")
            cbo.Items.Add("Zona")


        Catch ex As Exception
            AlmacenarERROR("Incidencia-9.1", " - " & ex.Message, "FuncionesGenerales-RellenarCombo_via")
            RellenarCombo_Via = False
        End Try
        Return RellenarCombo_Via
    End Function


    ''' <summary>
    ''' Appends the fixed list of author professions without clearing the combo first. Its error
    ''' entry reuses the code and origin text of the street-type list.
    ''' </summary>
    Function RellenarCombo_Autor(ByVal cbo As ComboBox) As Boolean
        RellenarCombo_Autor = True


        Try

            cbo.Items.Add("Aparejador")
            cbo.Items.Add("Arqueólogo")
            cbo.Items.Add("Arquitecto Técnico")
            cbo.Items.Add("Arquitecto")
            cbo.Items.Add("Ingeniero de Caminos")
            cbo.Items.Add("Ingeniero de Edificación")
            cbo.Items.Add("Ingeniero Industrial")
            cbo.Items.Add("Ingeniero Técnico")
            cbo.Items.Add("Ingeniero")
            cbo.Items.Add("Restaurador")
            cbo.Items.Add("Otros")


        Catch ex As Exception
            AlmacenarERROR("Incidencia-9.1", " - " & ex.Message, "FuncionesGenerales-RellenarCombo_via")
            RellenarCombo_Autor = False
        End Try
        Return RellenarCombo_Autor
    End Function

    ''' <summary>
    ''' Appends the six course states as upper-case texts with accents, without clearing the combo
    ''' first. Errors are logged as Incidencia-290.
    ''' </summary>
    Function RellenarCombo_EstadoCurso(ByVal cbo As ComboBox) As Boolean
        RellenarCombo_EstadoCurso = True


        Try

            cbo.Items.Add("EN PROGRAMACIÓN")
            cbo.Items.Add("ABIERTO")
            cbo.Items.Add("CERRADO")
            cbo.Items.Add("CANCELADO")
            cbo.Items.Add("APLAZADO")
            cbo.Items.Add("CÍCLICO")


        Catch ex As Exception
            AlmacenarERROR("Incidencia-290", " - " & ex.Message, "fFormacion-RellenarCombo_EstadoCurso")
            RellenarCombo_EstadoCurso = False
        End Try
        Return RellenarCombo_EstadoCurso

    End Function

    ''' <summary>
    ''' Shows the photo file Numero.jpg from G_FotosColegiados, which must end with a path separator
    ''' because none is added. If that file is missing, the placeholder 0000.jpg is shown instead
    ''' and the result is still True. False means neither file exists or loading failed, and the
    ''' PictureBox is then left unchanged.
    ''' </summary>
    Function BuscarFoto(ByVal Numero As String, ByVal foto As PictureBox) As Boolean
        Dim FotoExiste As Boolean = False
        Dim ficherodefoto As String
        Try
            ficherodefoto = G_FotosColegiados & Numero & ".jpg"

            If System.IO.File.Exists(ficherodefoto) = True Then
                FotoExiste = True
            Else
                If System.IO.File.Exists(G_FotosColegiados & "0000.jpg") = True Then
                    FotoExiste = True
                    ficherodefoto = G_FotosColegiados & "0000.jpg"
                End If


            End If
            If FotoExiste = True Then
                Dim ImagenPorFichero As System.Drawing.Image
                ' Image.FromFile keeps the file locked while the image is in use, so the photo
                ' cannot be replaced or deleted until the PictureBox image is disposed.
                ImagenPorFichero = System.Drawing.Image.FromFile(ficherodefoto)
                foto.Image = ImagenPorFichero
                Return True
            End If


            Return FotoExiste

        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Copies a template into Ruta_Destino under the first free name
    ''' Nombre_Archivo_final_N.extension, with N from 1 to 99, and returns that path. If
    ''' documento_1.pdf and documento_2.pdf exist, the copy becomes documento_3.pdf. If every name
    ''' is taken, the search stops at _99 and the copy targets that name.
    ''' </summary>
    Function CopiaPlantillaDestino(ByVal Plantilla_Original As String, ByVal Ruta_Destino As String, Optional ByVal Nombre_Archivo_final As String = "documento", Optional ByVal extension As String = "pdf") As String
        ' Ruta_DestinoPDF = CopiaPlanillaDestino hace una copia del docuemnto en la ruta final DESTINO con el nombre final añadiendole si ya exite número
        Dim NombreDocumento_Sin_Extension_con_numerador As String = NuevoFicheroTemporal(extension)
        Dim numero As Integer
        Dim seguir As Boolean

        Try
            seguir = False

            numero = 1
            ' The value from NuevoFicheroTemporal is overwritten on the first pass. Its only
            ' lasting effect is creating the temporary folder.
            Do While seguir = False
                NombreDocumento_Sin_Extension_con_numerador = Ruta_Destino & "\" & Nombre_Archivo_final & "_" & numero & "." & extension
                If Not FileIO.FileSystem.FileExists(NombreDocumento_Sin_Extension_con_numerador) Then
                    seguir = True
                End If

                numero = numero + 1
                If numero >= 100 Then
                    seguir = True
                End If
            Loop


            FileCopy(Plantilla_Original, NombreDocumento_Sin_Extension_con_numerador)

            Return NombreDocumento_Sin_Extension_con_numerador
        Catch ex As Exception
            ' On failure the computed path is still returned although nothing was copied, so
            ' callers have to check that the file exists; the error is logged as Incidencia-324.
            CopiaPlantillaDestino = NombreDocumento_Sin_Extension_con_numerador
            AlmacenarERROR("Incidencia-324", "Error generando fichero: " & NombreDocumento_Sin_Extension_con_numerador & "   -    " & ex.Message, "CopiaPlantillaDestino")

        End Try

    End Function
    ''' <summary>
    ''' Copies a template into a fresh temporary file and returns its path. On failure it returns
    ''' the original template path instead, so a caller that edits the result would then be editing
    ''' the template itself.
    ''' </summary>
    Function CopiaPlantilla(ByVal ficheroOriginal As String, ByVal Extension As String) As String
        ' Hace una copia de la plantilla en directorio temporal aleatorio y devuelve el path final
        ' a.-  CopiaPlantilla("X:\Plantillas\contrato002.doc","doc")  devuelve  "%appdata%\app_datos_galvator\temp\Contrato002.doc"

        Dim FicheroDestino As String
        FicheroDestino = NuevoFicheroTemporal(Extension)
        Try
            FileCopy(ficheroOriginal, FicheroDestino)
            Return FicheroDestino
        Catch ex As Exception
            CopiaPlantilla = ficheroOriginal
            AlmacenarERROR("Incidencia-79", ex.Message, "CopiaPlantilla")
        End Try

    End Function

    ''' <summary>
    ''' Returns the first path under ruta (which must end with a separator) that does not exist. It
    ''' tries nombre.ext, then nombre1.ext up to nombre24.ext, and returns nombre24.ext even if that
    ''' one exists too. Nothing is created on disk.
    ''' </summary>
    Function ExisteFichero(ByVal ruta As String, ByVal nombre As String, ByVal extension As String) As String
        Dim FicheroResultado As String
        Dim seguir = False
        FicheroResultado = ruta & nombre & "." & extension
        Try
            Dim numero As Integer
            Dim lc_numero As String = ""

            numero = 0
            Do While seguir = False
                FicheroResultado = ruta & nombre & lc_numero & "." & extension
                If Not FileIO.FileSystem.FileExists(FicheroResultado) Then
                    seguir = True
                End If
                numero = numero + 1
                lc_numero = CStr(numero)
                If numero >= 25 Then
                    seguir = True
                End If
            Loop

        Catch ex As Exception
            AlmacenarERROR("Incidencia-420", ex.Message, "ExisteFichero")
        End Try

        Return FicheroResultado
    End Function
    ''' <summary>
    ''' Returns a path for a new temporary file in G_PathReportsNET_temporales, creating that folder
    ''' if needed; the file itself is not created. The name is built from the date and time parts, a
    ''' random number and a counter from 0 to 9, and the first candidate not on disk is used. On
    ''' error the path nuevo.extension in the same folder is returned.
    ''' </summary>
    Function NuevoFicheroTemporal(ByVal extension As String) As String
        Dim numero As Integer
        Dim FicheroResultado As String
        Dim seguir = False
        FicheroResultado = G_PathReportsNET_temporales & IO.Path.DirectorySeparatorChar & "nuevo." & extension
        numero = 0
        Try
            ' *************** CREAR EL DIRECTORIO SI NO EXISTE
            If System.IO.Directory.Exists(G_PathReportsNET_temporales) = False Then
                Dim di = System.IO.Directory.CreateDirectory(G_PathReportsNET_temporales)
            End If

            ' Creamos un nombre temporal para el fichero
            Dim NombreFichero As String
            Dim generator As New Random()
            ' Random.Next excludes its upper bound, so the number is between 10 and 98.
            Dim GeneradoRandom As Integer = generator.Next(10, 99)
            ' The parts are not zero-padded, so different moments can give the same digits; for
            ' example month 1 day 12 and month 11 day 2 both give '112'. The existence check below
            ' is what prevents reusing a file.
            NombreFichero = Date.Now.Year & Date.Now.Month & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & GeneradoRandom
            numero = 0

            Do While seguir = False
                FicheroResultado = G_PathReportsNET_temporales & IO.Path.DirectorySeparatorChar & NombreFichero & numero & "." & extension
                If Not FileIO.FileSystem.FileExists(FicheroResultado) Then
                    seguir = True
                End If
                numero = numero + 1

                ' After ten occupied candidates, the last one is returned even though it exists.
                If numero >= 10 Then
                    seguir = True
                End If
            Loop

        Catch ex As Exception
            AlmacenarERROR("Incidencia-38", ex.Message, "NuevoFicheroTemporal")
        End Try

        Return FicheroResultado
    End Function

    ''' <summary>
    ''' Returns only a file name, with no folder and no existence check, built from the unpadded
    ''' date and time parts. Two calls within the same second return the same name, and
    ''' 'excepcion.extension' is the result if building it throws.
    ''' </summary>
    Function NuevoNombreFicheroTemporal(ByVal extension As String) As String
        Dim FicheroResultado As String
        Dim seguir = False
        FicheroResultado = "excepcion." & extension
        Try
            ' Creamos un nombre temporal para el fichero
            Dim NombreFichero As String
            NombreFichero = Date.Now.Year & Date.Now.Month & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second

            FicheroResultado = NombreFichero & "." & extension


        Catch ex As Exception
            AlmacenarERROR("Incidencia-38-2", ex.Message, "NuevoNombreFicheroTemporal")
        End Try

        Return FicheroResultado
    End Function
    ''' <summary>
    ''' Builds Ruta &amp; 'yyyy-MM-dd_HHmmss' &amp; nombreficheroFinal from the database server
    ''' clock. The suffix is appended as given, so at 09:05:03 the suffix '_acta.pdf' gives
    ''' 'yyyy-MM-dd_090503_acta.pdf'.
    ''' </summary>
    Function NombreFichero_FECHAS(ByVal nombreficheroFinal As String, Optional ByVal Ruta As String = "") As String
        Dim Fecha As Date
        Dim NombreDocumento As String
        Dim dia As String
        Dim mes As String
        Dim anio As String
        Dim hora As String
        Dim minuto As String
        Dim segundo As String

        ' The server time arrives as text and is parsed with CDate in the current culture. There
        ' is no Try here, so a failed query, which returns the text NULL, raises an exception in
        ' the caller.
        Fecha = CDate(LanzarSQL_String("SELECT GETDATE()"))
        dia = CStr(DateAndTime.Day(Fecha))
        mes = CStr(Month(Fecha))
        anio = CStr(Year(Fecha))
        hora = CStr(Hour(Fecha))
        minuto = CStr(Minute(Fecha))
        segundo = CStr(Second(Fecha))

        If Len(mes) < 2 Then mes = "0" + mes
        If Len(dia) < 2 Then dia = "0" + dia
        If Len(hora) < 2 Then hora = "0" + hora
        If Len(minuto) < 2 Then minuto = "0" + minuto
        If Len(segundo) < 2 Then segundo = "0" + segundo

        NombreDocumento = anio & "-" & mes & "-" & dia & "_" & hora & minuto & segundo

        Return Ruta & NombreDocumento & nombreficheroFinal


    End Function

    ''' <summary>
    ''' Returns True when the file does not exist afterwards, whether it was deleted or was never
    ''' there. It returns False only when deletion throws, which is logged as Incidencia-53.
    ''' </summary>
    Function EliminarFichero(ruta) As Boolean
        ' Eliminar fichero de ruta dada si existe
        Try
            If System.IO.File.Exists(ruta) = True Then
                FileIO.FileSystem.DeleteFile(ruta)

            End If
            EliminarFichero = True
        Catch ex As Exception
            AlmacenarERROR("Incidencia-53", ex.Message, "EliminarFichero")
            EliminarFichero = False
        End Try

    End Function

    ''' <summary>
    ''' Deletes the folder with all its files and subfolders. A missing folder is ignored, and
    ''' errors are logged as Incidencia-53-2.
    ''' </summary>
    Sub EliminarCarpeta(ByVal vRuta As String)
        Try
            ' Creamos un instancia de la Clase DirectoryInfo pasando la Ruta de Acceso
            Dim di = New IO.DirectoryInfo(vRuta)

            ' Comprobamos que exista la Carpeta o no
            If IO.Directory.Exists(vRuta) Then
                ' Borramos la carpeta, en caso de existir la misma
                di.Delete(True)
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-53-2", ex.Message, "EliminarCarpeta")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the member's qualification text from Boolean columns in a fixed priority order, with
    ''' masculine or feminine wording and ', ' between entries. With SoloUna only the first
    ''' qualification found is returned. Example: Aparejador and Graduado en Arquitectura Técnica
    ''' both set and sexo MUJER give 'Aparejadora, Graduada en Arquitectura Técnica', or just
    ''' 'Aparejadora' with SoloUna.
    ''' </summary>
    Function f_TitulacionColegiado(ByVal ccolegiado As Long, Optional ByVal SoloUna As Boolean = False) As String
        Dim cmdTemp As New SqlClient.SqlCommand("Select sexo,vuAparejador,vuArquitectoTecnico,vuIngenieroEdificacion,vuOtro,vuOtraTitulacion, " & " vutitulacion1,vutitulacion2,vutitulacion3,vutitulacion4,vutitulacion5,vutitulacion6,vutitulacion7,vutitulacion8,vutitulacion9 " & " from colegiados where ccolegiado =" & ccolegiado, cn)
        Dim titulación As String = ""
        Dim coma As String = ""
        Dim dtTemp As New DataTable
        ' RetornaMujer True selects the masculine wording. sexo MUJER sets it to False, which
        ' selects the feminine wording, while NULL or any other value keeps the masculine default.
        Dim RetornaMujer As Boolean = True
        Dim Titulacion_Fin As Boolean = False

        Try
            dtTemp.Load(cmdTemp.ExecuteReader)
            For Each row As DataRow In dtTemp.Rows

                If Not IsDBNull(row("sexo")) Then
                    If UCase(row("sexo")) = "HOMBRE" Then
                        RetornaMujer = True
                    End If
                    If UCase(row("sexo")) = "MUJER" Then
                        RetornaMujer = False
                    End If
                End If


                ' 1.- Aparejador
                If Not Titulacion_Fin Then

                    If Not IsDBNull(row("vuAparejador")) Then
                        If CBool(row("vuAparejador")) Then
                            If RetornaMujer = True Then
                                titulación = titulación & coma & "Aparejador"
                            Else
                                titulación = titulación & coma & "Aparejadora"

                            End If

                            coma = ", "
                            ' Titulacion_Fin makes every later check skip once one qualification
                            ' has been added in SoloUna mode.
                            If SoloUna = True Then
                                Titulacion_Fin = True
                            End If
                        End If

                    End If
                End If

                ' 2.- Arquitecto Tecnico
                If Not Titulacion_Fin Then
                    If Not IsDBNull(row("vuArquitectoTecnico")) Then
                        If CBool(row("vuArquitectoTecnico")) Then
                            If RetornaMujer = True Then
                                titulación = titulación & coma & "Arquitecto Técnico"
                            Else
                                titulación = titulación & coma & "Arquitecta Técnica"

                            End If


                            coma = ", "
                            If SoloUna = True Then
                                Titulacion_Fin = True
                            End If
                        End If

                    End If
                End If
                ' 3.- Ingeniero e Edificación
                If Not Titulacion_Fin Then
                    If Not IsDBNull(row("vuIngenieroEdificacion")) Then
                        If CBool(row("vuIngenieroEdificacion")) Then
                            If RetornaMujer = True Then
                                titulación = titulación & coma & "Graduado en Ingeniería de Edificación"
                            Else
                                titulación = titulación & coma & "Graduada en Ingeniería de Edificación"

                            End If
                            coma = ", "
                            If SoloUna = True Then
                                Titulacion_Fin = True
                            End If
                        End If

                    End If
                End If
                ' 4.- Graduado en Edificación
                If Not Titulacion_Fin Then
                    If Not IsDBNull(row("vuTitulacion1")) Then
                        If CBool(row("vuTitulacion1")) Then
                            If RetornaMujer = True Then
                                titulación = titulación & coma & "Graduado en Edificación"
                            Else
                                titulación = titulación & coma & "Graduada en Edificación"

                            End If
                            coma = ", "
                            If SoloUna = True Then
                                Titulacion_Fin = True
                            End If
                        End If

                    End If
                End If
                ' 5.- "Graduado en Ciencia y Tecnología de la Edificación")
                If Not Titulacion_Fin Then
                    If Not IsDBNull(row("vuTitulacion2")) Then
                        If CBool(row("vuTitulacion2")) Then
                            If RetornaMujer = True Then
                                titulación = titulación & coma & "Graduado en Ciencia y Tecnología de la Edificación"
                            Else
                                titulación = titulación & coma & "Graduada en Ciencia y Tecnología de la Edificación"

                            End If
                            coma = ", "
                            If SoloUna = True Then
                                Titulacion_Fin = True
                            End If
                        End If

                    End If
                End If
                ' 6.- Título Europeo reconocido"
                If Not Titulacion_Fin Then
                    If Not IsDBNull(row("vuTitulacion3")) Then
                        If CBool(row("vuTitulacion3")) Then
                            titulación = titulación & coma & "Título Europeo Reconocido"

                            coma = ", "
                            If SoloUna = True Then
                                Titulacion_Fin = True
                            End If
                        End If

                    End If
                End If
                ' 7.- Título Europeo Homologado
                If Not Titulacion_Fin Then
                    If Not IsDBNull(row("vuTitulacion4")) Then
                        If CBool(row("vuTitulacion4")) Then
                            titulación = titulación & coma & "Título Europeo Homologado"
                            coma = ", "
                            If SoloUna = True Then
                                Titulacion_Fin = True
                            End If
                        End If

                    End If
                End If
                ' 8.- Título Arquitectura Tecnica ) 20/05/2019
                If Not Titulacion_Fin Then
                    If Not IsDBNull(row("vuTitulacion5")) Then
                        If CBool(row("vuTitulacion5")) Then
                            If RetornaMujer = True Then
                                titulación = titulación & coma & "Graduado en Arquitectura Técnica"
                            Else
                                titulación = titulación & coma & "Graduada en Arquitectura Técnica"

                            End If
                            coma = ", "
                            If SoloUna = True Then
                                Titulacion_Fin = True
                            End If
                        End If

                    End If
                End If
                If Not Titulacion_Fin Then
                    If Not IsDBNull(row("vuOtro")) Then
                        If CBool(row("vuOtro")) Then
                            ' The free-text qualification is appended exactly as stored, with no
                            ' feminine variant, after the comma set by any earlier entry.
                            If Not IsDBNull(row("vuOtraTitulacion")) Then
                                titulación = titulación & coma & row("vuOtraTitulacion")
                            End If

                        End If

                    End If
                End If
            Next
            dtTemp = Nothing
            cmdTemp = Nothing

        Catch ex As Exception
            AlmacenarERROR("Incidencia-186", " Titualción - " & ex.Message, "TitulacionColegiado")
        End Try
        Return titulación
    End Function

    ''' <summary>
    ''' Builds a verification code made of TipoCodigo, three digits, the last two digits of the
    ''' server year, three letters and seven digits. TipoCodigo 'A' with semilla 307054 gives A +
    ''' ddd + yy + three letters + 0307054, 16 characters in all. If anything throws, the fixed
    ''' default is returned.
    ''' </summary>
    Function NuevoCodigoVerificacion(ByVal TipoCodigo As String, Optional ByVal semilla As Long = 0) As String
        Dim RetornaCodigo As String = "C000000000000011"

        Dim Codigo2, Codigo3, Codigo4 As String
        Dim segundos As String
        Dim alfanumericos As String = "ABCDEFGHJKLMNPQRSTVWXYZ"
        Dim lalfanumericos As String
        Dim generator As Random
        Dim generator2 As RandomNumberGenerator
        Dim bytesAleatorios(3) As Byte
        Dim generator3 As Random
        Dim gAleatorio As Long
        Dim numeromaxletras As Integer
        Dim codgenerado As String
        Dim letracodigo As Char
        Dim contador As Integer
        Dim contadormaxic As Integer

        Try

            ' cod1B
            segundos = Right(Year(G_FechaServidor_S), 2)

            ' Both System.Random instances are seeded with semilla, so the numeric parts depend
            ' only on it: the same semilla gives the same three digits, and semilla 0 gives fixed
            ' values too. Only the three letters vary between calls.
            generator3 = New Random(semilla)
            If semilla = 0 Then
                gAleatorio = generator3.Next(0, 9999999)
            Else
                gAleatorio = semilla
            End If


            ' A semilla longer than seven digits keeps only its last seven, because
            ' PonerrellenocadIzq cuts from the left.
            Codigo4 = PonerrellenocadIzq(gAleatorio, 7, "0")
            ' cod2
            generator = New Random(semilla)
            Codigo2 = generator.Next(0, 999)
            Codigo2 = PonerrellenocadIzq(Codigo2, 3, "0")


            ' Codigo3
            generator2 = RandomNumberGenerator.Create()
            lalfanumericos = alfanumericos

            numeromaxletras = lalfanumericos.Length
            contadormaxic = 3
            codgenerado = ""

            For contador = 0 To contadormaxic - 1

                generator2.GetBytes(bytesAleatorios)
                ' Each letter comes from the cryptographic generator: four random bytes read as an
                ' unsigned integer, taken modulo 23, index an alphabet that omits I, O and U.
                letracodigo = lalfanumericos(CInt(BitConverter.ToUInt32(bytesAleatorios, 0) Mod CUInt(numeromaxletras)))

                codgenerado = codgenerado + letracodigo

            Next
            Codigo3 = codgenerado

            RetornaCodigo = TipoCodigo & Codigo2 & segundos & Codigo3 & Codigo4

        Catch ex As Exception
            AlmacenarERROR("Incidencia-183", ex.Message, "NuevoCodigoVerificacion")
        End Try

        Return RetornaCodigo
    End Function

    ''' <summary>
    ''' Reads a delimited text file into a DataTable of string columns, with the first line giving
    ''' the column names. Fields are split on Separador with no handling of quotes, so a separator
    ''' inside a quoted field splits it. A shorter data line leaves its remaining columns as DBNull.
    ''' </summary>
    Function CSV_ConstruirDatatable(RutaCompletaArchivo As String, Separador As Char) As DataTable
        ' Esta función declara dos Data Tables uno que 
        ' leerá el archivo de datos que se carga en el primer datatable o tabla temporal que luego se envia al 
        ' data table final que contruye la fila con todas las columnas según el separador que pasemos como parámetro
        ' (puede ser la coma (,) o la tabulación (Vbtab), el slash (/) o cualquier otro delimitador  que use el APP)
        ' Primera linea es la cabecera que pone los nombres de las columnas

        Dim filasResultado As String

        ' Declaro los arrays y variables que voy a necesitar
        Dim datos() As String
        Dim Contador As Integer
        Dim TablaTemporal As New DataTable("MyTable")
        Dim Fila1 As DataRow
        Dim seguir As Boolean

        ' Inicializo el valor de seguir a false
        seguir = False

        ' A line with more fields than the header, an empty file or duplicate header names throw.
        ' The Catch then shows a message and returns an empty table named 'Empty'.
        ' Encoding.Default reads the file in the system's ANSI code page.
        Try
            ' Invoco al StreamReader para que lea el archivo de texto
            Dim Leer As New StreamReader(RutaCompletaArchivo, System.Text.Encoding.Default)

            ' Delimito el string con el carácter que tu quieras
            datos = Leer.ReadLine.Split(Separador)

            ' Recorro las columnas y las voy agregando a la DataTable 
            For Contador = 0 To datos.Length - 1
                TablaTemporal.Columns.Add(New DataColumn(datos(Contador).ToString()))
            Next

            ' Hasta que no se llegue al fin de archivo va recorriendo los 
            ' datos para cargarlos en la tabla TABLATEMPORAL -> TABLAFILAS 
            Do While (Leer.Peek <> -1)
                ' Separa los datos delimitándolos por el carácter que deseemos en la variable datos
                datos = Leer.ReadLine.Split(Separador)

                ' Nuevo elemento para la DataTable
                Fila1 = TablaTemporal.NewRow

                ' Meto los registros en el DataTable o tabla temporal y a la vez declaro que en cada iteracion
                ' me agrege una fila a TABLATEMPORAL        
                For Contador = 0 To datos.Length - 1
                    Fila1(Contador) = datos(Contador).ToString()
                Next

                ' Añade la fila a la Tabla
                TablaTemporal.Rows.Add(Fila1)
            Loop
            Leer.Close()
            ' GoTo SALIR only jumps past the Catch to the shared Return of the filled table.
            GoTo SALIR
        Catch ex As Exception
            filasResultado = "Ha ocurrido el siguiente error al importar el archivo: " & ex.Message
            MsgBox(filasResultado, MsgBoxStyle.Exclamation)
            Return New DataTable("Empty")

        Finally

        End Try
SALIR:
        Return TablaTemporal

    End Function
    ''' <summary>
    ''' Writes a PDF holding only page 1 of Fichero_Origen to Fichero_Resultado, so a two-page
    ''' source loses its last page. There is no Try, so a missing source or locked target throws to
    ''' the caller.
    ''' </summary>
    Sub PDF_EliminarUltimoFolio(ByVal Fichero_Origen As String, ByVal Fichero_Resultado As String)
        '-----------------------------------------------------------------------
        '*********************  ELIMINAR ÚLTIMO FOLIO DE UN PDF ********************
        ' PDF_EliminarUltimoFolio se le pasa el Fichero original y el fichero Final
        '-----------------------------------------------------------------------
        Dim documento As New iTextSharp.text.Document
        Dim objLectorPdf As New iTextSharp.text.pdf.PdfReader(Fichero_Origen)
        Dim objCopiaPdf As New iTextSharp.text.pdf.PdfCopy(documento, New FileStream(Fichero_Resultado, FileMode.OpenOrCreate, FileAccess.Write))
        documento.Open()
        objCopiaPdf.AddPage(objCopiaPdf.GetImportedPage(objLectorPdf, 1))
        documento.Close()
        objLectorPdf.Close()
    End Sub

    ''' <summary>
    ''' Writes an encrypted copy of the PDF to a new temporary file, with empty passwords and a
    ''' fixed permission value, and returns its path, or "" on failure logged as Incidencia-86. In
    ''' iTextSharp, the False strength argument selects 40-bit rather than 128-bit encryption.
    ''' </summary>
    Function ProtegerDocumentoPDF(ByVal ficheroOrigen As String) As String
        Dim RetornaFicheroPDF As String
        Try
            Dim FicheroSalida As String
            FicheroSalida = NuevoFicheroTemporal("pdf")
            Dim pdfReader As PdfReader = New PdfReader(ficheroOrigen)
            Dim pdfStamper As PdfStamper = New PdfStamper(pdfReader, New FileStream(FicheroSalida, FileMode.Create))
            pdfStamper.SetEncryption(False, "", "", 2052)
            pdfStamper.Close()
            RetornaFicheroPDF = FicheroSalida
        Catch ex As Exception
            RetornaFicheroPDF = ""
            AlmacenarERROR("Incidencia-86", ex.Message, "ProtegerDocumentoPDF")
        End Try
        Return RetornaFicheroPDF
    End Function

    ''' <summary>
    ''' Returns the ledger account for a new client. tipo 'ACREEDOR' or 'DEUDOR', in any case, picks
    ''' the creditor or the debtor account; anything else returns the constant 4300000001. Each
    ''' province has its own base account and optional prefix, and NuevoCuentaContable returns the
    ''' highest existing account plus one, or the base when there is none.
    ''' </summary>
    Function FcuentaContableClientes(tipo As String) As String
        ' ------- según provincia
        Dim Cuenta, CuentaAcreedor, CuentaDeudor, CuentaBase As String
        Dim lc_tipo As String = UCase(tipo)
        CuentaAcreedor = "4300000001"
        ' CuentaDeudor siempre ES IGUAL A 4300000001 salvo excepciones
        CuentaDeudor = "4300000001"
        Cuenta = "4300000001"
        ' En algunos colegios empieza más tarde
        Dim p As String = UCase(G_ProvinciaColegio)


        Select Case p
            Case "ALBACETE"
                CuentaBase = "4307000001"
                ' Debtor and creditor share one number here, the next after the highest creditor
                ' account starting with 4307; a highest 4307000125 gives 4307000126.
                CuentaAcreedor = NuevoCuentaContable("CuentaContableAcreedor", "CLIENTES", CuentaBase, "4307")
                CuentaDeudor = CuentaAcreedor
            Case "ASTURIAS"
                CuentaBase = "4300000001"
                CuentaAcreedor = NuevoCuentaContable("CuentaContableAcreedor", "CLIENTES", CuentaBase, "430")
                CuentaDeudor = CuentaAcreedor
            Case "NAVARRA"
                CuentaBase = "451000001"
                CuentaAcreedor = NuevoCuentaContable("CuentaContableAcreedor", "CLIENTES", CuentaBase)
                CuentaDeudor = NuevoCuentaContable("CuentaContableDeudor", "CLIENTES", CuentaBase)
            Case "BURGOS"
                CuentaBase = "430800001"
                CuentaAcreedor = NuevoCuentaContable("CuentaContableAcreedor", "CLIENTES", CuentaBase)
                CuentaDeudor = NuevoCuentaContable("CuentaContableDeudor", "CLIENTES", CuentaBase)

            ' This province uses fixed accounts with no database lookup.
            Case "LEON"
                CuentaAcreedor = "43000000"
                CuentaDeudor = "43000000"
            Case "LA RIOJA"
                CuentaBase = "430300001"
                CuentaAcreedor = NuevoCuentaContable("CuentaContableAcreedor", "CLIENTES", CuentaBase)
                CuentaDeudor = NuevoCuentaContable("CuentaContableDeudor", "CLIENTES", CuentaBase)
            Case "CORDOBA"
                CuentaBase = "43099000001"
                CuentaAcreedor = NuevoCuentaContable("CuentaContableAcreedor", "CLIENTES", CuentaBase, "430990")
                CuentaDeudor = CuentaAcreedor

            ' Other provinces number creditor and debtor accounts independently from the same
            ' base, with no prefix filter.
            Case Else
                CuentaBase = "4300000001"
                CuentaAcreedor = NuevoCuentaContable("CuentaContableAcreedor", "CLIENTES", CuentaBase)
                CuentaDeudor = NuevoCuentaContable("CuentaContableDeudor", "CLIENTES", CuentaBase)

        End Select
        ' Si es ACREEDOR DEVUELVE CUENTAACREEDOR
        Select Case lc_tipo
            Case "ACREEDOR"
                Cuenta = CuentaAcreedor
            Case "DEUDOR"
                Cuenta = CuentaDeudor
        End Select

        Return Cuenta
    End Function
    ''' <summary>
    ''' Returns MAX(CAMPO) from TABLA plus one, or ValorDefecto when there is no value. With Patron,
    ''' the maximum is limited to values starting with it. CAMPO, TABLA and Patron are concatenated
    ''' into the SQL, and a non-numeric maximum makes CDbl throw with no Try here.
    ''' </summary>
    Function NuevoCuentaContable(ByVal CAMPO As String, ByVal TABLA As String, ByVal ValorDefecto As String, Optional ByVal Patron As String = "") As String

        Dim valor As String
        Dim returnavalor As String
        Dim restringido As String
        returnavalor = ValorDefecto
        restringido = ""
        If Patron <> "" Then
            restringido = " where " & CAMPO & " like '" & Patron & "%'"
        End If
        valor = LanzarSQL_String("Select MAX(" & CAMPO & ") from " & TABLA & restringido)
        If valor = "" Then
            returnavalor = ValorDefecto
        ElseIf valor = "NULL" Then
            returnavalor = ValorDefecto
        Else
            ' The sum is a Double turned into String on return. Account numbers of up to 15 digits
            ' convert exactly, so '43099000125' becomes '43099000126'.
            returnavalor = CDbl(valor) + 1
        End If
        Return returnavalor
    End Function

    ''' <summary>
    ''' Concatenates every page of each PDF in Lista, in list order, into FicheroResultado, or into
    ''' a new temporary file when it is empty. An unreadable input stops the merge, is logged as
    ''' Incidencia-221, and leaves a partial file.
    ''' </summary>
    Sub Unir_Pdfs(ByVal Lista As List(Of String), Optional ByVal FicheroResultado As String = "", Optional MostrarPantalla As Boolean = True)
        '-----------------------------------------------------------------------
        '---------------------------  UNIR VARIOS PDFS ON TEMP LINKS ------------------------------
        Dim doc As New Document
        Try
            If FicheroResultado = "" Then FicheroResultado = NuevoFicheroTemporal("pdf")
            Dim stream As New FileStream(FicheroResultado, FileMode.Create, FileAccess.Write, FileShare.None)
            Dim Copy As New iTextSharp.text.pdf.PdfCopy(doc, stream)
            doc.Open()
            For Each strPdfs As String In Lista
                Dim pdfReading As New iTextSharp.text.pdf.PdfReader(strPdfs)
                Dim m As Integer = pdfReading.NumberOfPages
                For i As Integer = 0 To m - 1
                    Copy.AddPage(Copy.GetImportedPage(pdfReading, i + 1))
                Next
                ' FreeReader releases the copy's references to this reader, so each input can be
                ' closed before the next one is read.
                Copy.FreeReader(pdfReading)
                pdfReading.Close()
            Next
            doc.Close()
            stream.Close() ' the PDF package leaves it open

            ' Opens the result with the shell's default handler for its extension, even when a
            ' path was passed in.
            Process.Start(FicheroResultado)

        Catch e As Exception
            AlmacenarERROR("Incidencia-221", e.Message, "UnirPdf")
        End Try

    End Sub

    ''' <summary>
    ''' Draws texto in red at a fixed 150-point size and position, then the CSV in green at 100
    ''' points, offset from coord_X and coord_Y, which gives (50, 940) with the defaults. The bitmap
    ''' is saved as PNG after each drawing, so the second save overwrites the first. imagen_temp
    ''' must differ from imagen, because GDI+ keeps the source file open and cannot save over it.
    ''' </summary>
    Function escribirEnImagen(ByVal imagen As String, ByVal imagen_temp As String, ByVal texto As String, Optional ByVal CSV As String = "", Optional ByVal fuente_nombre As String = "Arial", Optional ByVal fuente_tam As Integer = 12, Optional ByVal coord_X As Integer = 90, Optional ByVal coord_Y As Integer = 390) As Boolean
        Try
            'cargamos la imagen en un objeto bitmap
            Dim bmp As Bitmap = CType(Bitmap.FromFile(imagen, True), Bitmap)
            'creamos un objeto graphics
            Dim g As Graphics = Graphics.FromImage(bmp)
            'declaramos un objeto font en el que indicamos nombre, tamaño, tipo, etc.
            'tamaño y posición del texto de estado
            Dim font_estado As New System.Drawing.Font(fuente_nombre, 150, FontStyle.Regular, GraphicsUnit.Point)
            Dim point_estado As New PointF(270, 1650)
            'escribimos el texto en la imagen
            g.DrawString(texto, font_estado, New SolidBrush(System.Drawing.Color.Red), point_estado)
            'Guardamos la imagen
            bmp.Save(imagen_temp, System.Drawing.Imaging.ImageFormat.Png)


            'Creamos el formato del tipo letra
            Dim font_csv As New System.Drawing.Font(fuente_nombre, 100, FontStyle.Regular, GraphicsUnit.Point)
            Dim point_csv As New PointF(coord_X - 40, coord_Y + 550)

            'escribimos el texto en la imagen
            g.DrawString(CSV, font_csv, New SolidBrush(System.Drawing.Color.Green), point_csv)
            'Guardamos la imagen
            bmp.Save(imagen_temp, System.Drawing.Imaging.ImageFormat.Png)


            Return True

        Catch ex As Exception
            AlmacenarERROR("Incidencia", ex.Message, "escribirEnImagen")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Like escribirEnImagen, but both texts are blue and use fuente_tam. The status text goes at
    ''' (coord_X, coord_Y) and the CSV at (coord_X+4855, coord_Y+490), which is (4945, 880) with the
    ''' defaults. Errors are logged as Incidencia-411 and return False.
    ''' </summary>
    Function CrearSelloCFO_cordoba(ByVal imagen As String, ByVal imagen_temp As String, ByVal texto As String, Optional ByVal CSV As String = "", Optional ByVal fuente_nombre As String = "Arial", Optional ByVal fuente_tam As Integer = 12, Optional ByVal coord_X As Integer = 90, Optional ByVal coord_Y As Integer = 390) As Boolean
        Try
            'cargamos la imagen en un objeto bitmap
            Dim bmp As Bitmap = CType(Bitmap.FromFile(imagen, True), Bitmap)
            'creamos un objeto graphics
            Dim g As Graphics = Graphics.FromImage(bmp)
            'declaramos un objeto font en el que indicamos nombre, tamaño, tipo, etc.
            'tamaño y posición del texto de estado
            Dim font_estado As New System.Drawing.Font(fuente_nombre, fuente_tam, FontStyle.Regular, GraphicsUnit.Point)
            Dim point_estado As New PointF(coord_X, coord_Y)

            'escribimos el texto en la imagen
            g.DrawString(texto, font_estado, New SolidBrush(System.Drawing.Color.Blue), point_estado)
            'Guardamos la imagen
            bmp.Save(imagen_temp, System.Drawing.Imaging.ImageFormat.Png)


            'Creamos el formato del tipo letra
            Dim font_csv As New System.Drawing.Font(fuente_nombre, fuente_tam, FontStyle.Regular, GraphicsUnit.Point)
            Dim point_csv As New PointF(coord_X + 4855, coord_Y + 490)

            'escribimos el texto en la imagen
            g.DrawString(CSV, font_csv, New SolidBrush(System.Drawing.Color.Blue), point_csv)


            ' Rotation happens after drawing, so the texts turn with the image, and the last save
            ' leaves the rotated version in imagen_temp.
            bmp.RotateFlip(RotateFlipType.Rotate270FlipNone)


            'Guardamos la imagen
            bmp.Save(imagen_temp, System.Drawing.Imaging.ImageFormat.Png)


            Return True

        Catch ex As Exception
            AlmacenarERROR("Incidencia-411", ex.Message, "CrearSelloCFO_cordoba")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looks for the signature image S followed by Numero, then for the five-digit zero-padded
    ''' name, so 123 tries S123.jpg and then S00123.jpg. Unlike BuscarFoto there is no placeholder,
    ''' so False is returned when neither exists.
    ''' </summary>
    Function BuscarFotoFirma(ByVal Numero As String, ByVal foto As PictureBox) As Boolean
        Dim FotoExiste As Boolean = False
        Dim ficherodefoto As String
        Try
            ficherodefoto = G_FotosColegiados & "S" & Numero & ".jpg"

            If System.IO.File.Exists(ficherodefoto) = True Then
                FotoExiste = True

            Else

                If System.IO.File.Exists(G_FotosColegiados & "S" & PonerrellenocadIzq(Numero, 5, "0") & ".jpg") = True Then
                    FotoExiste = True
                    ficherodefoto = G_FotosColegiados & "S" & PonerrellenocadIzq(Numero, 5, "0") & ".jpg"
                End If
            End If
            If FotoExiste = True Then
                Dim ImagenPorFichero As System.Drawing.Image
                ImagenPorFichero = System.Drawing.Image.FromFile(ficherodefoto)
                foto.Image = ImagenPorFichero
                Return True

            End If



            Return FotoExiste

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Opens the e-mail form modally, prefilled with subject, recipient, copy, attachment and body.
    ''' The recipient must be non-empty and not the text NULL, the value LanzarSQL_String returns
    ''' when there is no value. Otherwise the form is not shown and an error box reports the paying
    ''' member's missing address.
    ''' </summary>
    Sub EnviarEmail_publico(ByVal Asunto As String, ByVal Email As String, Optional ByVal CopiaEmail As String = "", Optional ByVal FicheroAdjunto As String = "", Optional ByVal Contenido As String = "")
        Dim formEmail As New email
        Dim interruptor As Boolean = False
        Try
            formEmail.txtAsunto.Text = Asunto
            If Email <> "" And Email <> "NULL" Then
                formEmail.txtPara.Text = Email
                interruptor = True

            End If
            If CopiaEmail <> "" Then
                formEmail.txtCC.Text = CopiaEmail
            End If
            If FicheroAdjunto <> "" Then
                formEmail.txtAdjunto = FicheroAdjunto
                formEmail.OpenFileDialog1.FileName = FicheroAdjunto

            End If

            If Contenido <> "" Then
                formEmail.txtContenido.Text = Contenido
            End If
            If interruptor = True Then
                formEmail.ShowDialog()
            Else
                MsgBox("El colegiado responsable del pago no ha facilitado su email.", MsgBoxStyle.Critical, "ERROR")
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-353", ex.Message, "funcionesGenerales EnviarEmail")

        End Try
    End Sub

    ''' <summary>
    ''' Matches the address against a regular expression with no options, so its [a-z] classes
    ''' accept only lower case; an address whose first letter or domain is upper case fails unless
    ''' it is lowercased first. Quoted local parts and bracketed IPv4 domains are accepted as well.
    ''' </summary>
    Function Validar_Email(ByVal email As String) As Boolean
        Dim correcto As Boolean = False
        Dim patron As String = "^(?(" & """" & ")(" & """" & ".+?(?<!\\)" & """" & "@)|(([0-9a-z]((\.(?!\.))|[-!#\$%&'\*\+/=\?\^`\{\}\|~\w])*)(?<=[0-9a-z])@))(?(\[)(\[(\d{1,3}\.){3}\d{1,3}\])|(([0-9a-z][-0-9a-z]*[0-9a-z]*\.)+[a-z0-9][\-a-z0-9]{0,22}[a-z0-9]))$"
        Dim es_correcto As Match = Regex.Match(email, patron)

        If es_correcto.Success Then
            correcto = True
        Else
            correcto = False
        End If

        Validar_Email = correcto
    End Function


    ''' <summary>
    ''' Copies incidents from CONTRATOSINCIDENCIAS into CONTRATOSINCIDENCIAS2, adding one row with
    ''' state PENDIENTE for each non-blank column IIncidencia1 to IIncidencia5. A record with
    ''' IIncidencia1 and IIncidencia3 filled therefore yields two rows. A start date entered in the
    ''' InputBox limits the source rows; text that is not a date copies everything.
    ''' </summary>
    Sub Traspaso_Incidencias_a_incidencias2()
        '-----------------------------------------------------------------------
        '********************  GENERAR Contratos Incidencias 2    ****************************
        '-----------------------------------------------------------------------
        Dim cmdIncidencias As SqlClient.SqlCommand
        Dim dtIncideciasBaja As DataTable

        Dim sql As String
        Dim sql_savenew As String
        Dim sql_savevalores As String
        Dim sql_values As String
        Dim contenidoCampo As String
        Dim continuacionAsunto As String = ""
        Dim icLAVE_Ultima As String = ""

        Dim desde As String
        Dim contador As Long = 0
        '-------------------------------------------------------------------------------------------

        cmdIncidencias = New SqlClient.SqlCommand
        dtIncideciasBaja = New DataTable

        desde = InputBox("desde que fecha", "", G_FechaServidor_S)
        If IsDate(desde) Then
            ' The date text goes into the SQL exactly as typed, so the server must be able to read
            ' that format.
            desde = " where IFechaIncidencia >='" & desde & "'"
        Else
            desde = ""
        End If

        sql = "Select * from CONTRATOSINCIDENCIAS" & desde

        sql_savenew = "INSERT INTO [dbo].[CONTRATOSINCIDENCIAS2]([CIEstado],[CIContrato],[CIFecha],[CIIncidencia])" &
        "VALUES("


        sql_savevalores = ""
        ' obtengo todas las incidencias
        continuacionAsunto = ""
        sql_values = ""
        Try


            cmdIncidencias = New SqlClient.SqlCommand(sql, cn)
            dtIncideciasBaja.Load(cmdIncidencias.ExecuteReader)


            Dim cmdGRABAR_INC2 As New SqlClient.SqlCommand
            cmdGRABAR_INC2.Connection = cn
            For Each row As DataRow In dtIncideciasBaja.Rows

                If row("icLAVE") = 170609 Then
                    sql_savevalores = ""
                End If
                sql_savevalores = "'PENDIENTE'," & row("icLAVE")
                sql_savevalores = sql_savevalores & ",'" & row("iFechaIncidencia") & "','"

                For r = 1 To 5
                    If Not IsDBNull(row("IIncidencia" & r)) Then
                        If Not Trim(row("IIncidencia" & r)) = "" Then
                            contenidoCampo = row("IIncidencia" & r)
                            ' Apostrophes become backticks so the concatenated literal stays
                            ' closed. The stored text therefore shows ` where the source had '.
                            sql_values = Replace(contenidoCampo, "'", "`") & "')"

                            ' ************************************************************************************************
                            '************************************  GRABAR INCIDENCIA2 *****************************************
                            ' *************************************************************************************************
                            '-----------------PREPARAR SQL
                            cmdGRABAR_INC2.CommandText = sql_savenew & sql_savevalores & sql_values
                            '------------------GRABAR INCIDENCIA
                            cmdGRABAR_INC2.ExecuteNonQuery()

                        End If

                    End If

                Next
            Next

            dtIncideciasBaja = Nothing
            cmdIncidencias = Nothing
            MsgBox("Fin ok")


        Catch ex As Exception
            ' There is no transaction, so rows inserted before a failure stay, and the message
            ' shows the error that stopped the loop.
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Builds an INSERT statement text for TablaDestino from data selected on cnExtranet and stores
    ''' it in LOGS through AlmacenarERROR instead of executing it. The column list comes from one
    ''' row of TablaOrigen on cn, so that table needs at least one row. Each value is looked up by
    ''' the same column name and written quoted.
    ''' </summary>
    Sub Obtener_SQL_INSERT_INTO(ByVal TablaOrigen As String, TablaDestino As String, SQL_BUSQUEDA As String)

        Dim cmdExtranet As SqlClient.SqlCommand
        '=======================
        Dim rsSELECT As SqlClient.SqlDataReader
        'Variables genéricas Numéricas
        Dim i As Integer
        Dim j As Integer
        'Variables genéricas Alfanuméricas
        Dim sql As String
        Dim sql_insert As String
        Dim int_existe_registro As Boolean
        Dim Campos As List(Of String)

        Try

            int_existe_registro = False
            i = 0
            j = 1

            cmdExtranet = New SqlClient.SqlCommand
            Campos = New List(Of String)

            cmdExtranet.Connection = cn


            sql = "SELECT top(1) * FROM  " & TablaOrigen
            cmdExtranet.CommandText = sql

            ' Recuperar los campos
            rsSELECT = cmdExtranet.ExecuteReader

            Do While rsSELECT.Read And int_existe_registro = False

                ' Obtener el nombre de los campos
                Do While i < rsSELECT.FieldCount
                    Campos.Add(rsSELECT.GetName(i))
                    i = i + 1
                Loop

                ' Montar el Insert INTO
                sql_insert = "INSERT INTO " & TablaDestino & " ("
                sql_insert = sql_insert & Campos(0).ToString

                ' Los campos
                Do While i > j
                    sql_insert = sql_insert & "," & Campos(j).ToString
                    j = j + 1
                Loop

                sql_insert = sql_insert & ") VALUES ("

                If j >= i Then int_existe_registro = True

            Loop

            ' Closing this reader frees cn before the same command is switched to cnExtranet for
            ' the data query.
            rsSELECT.Close()

            '==================================================================================
            ' ***************** Añadir Consulta SELECT en el Servidor
            cmdExtranet.Connection = cnExtranet

            ' SQL_BUSQUEDA runs on cnExtranet and must return columns named like those of
            ' TablaOrigen.
            sql = SQL_BUSQUEDA

            cmdExtranet.CommandText = sql

            rsSELECT = cmdExtranet.ExecuteReader

            j = 0

            While rsSELECT.Read


                Do While i > j
                    '------------------- La sql actual
                    Try
                        Dim pos_origen As Integer
                        pos_origen = rsSELECT.GetOrdinal(Campos(j).ToString)

                        If j = 0 Then
                            sql_insert = sql_insert & "'" & rsSELECT.GetValue(pos_origen).ToString & "'"
                        Else
                            sql_insert = sql_insert & ",'" & rsSELECT.GetValue(pos_origen).ToString & "'"
                        End If

                    Catch ex As Exception
                        ' A column missing from the query result is written as an empty string
                        ' literal.
                        sql_insert = sql_insert & ",''"

                    End Try

                    j = j + 1

                Loop
                sql_insert = sql_insert & ")"

            End While
            rsSELECT.Close()
            ' The code SIN-INCIDENCIA marks this LOGS row as generated output rather than an
            ' error.
            AlmacenarERROR("SIN-INCIDENCIA", sql_insert, "")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Returns the full PDF path for a bulk invoice, creating the base folder and the year and
    ''' month subfolders of the server date when they are missing. The month is unpadded and the
    ''' member number is padded to six digits: member 123, invoice 45 and the default code in month
    ''' 3 give base\year\3\C000123CIP45.pdf. On error it logs Incidencia-396 and returns Nothing.
    ''' </summary>
    Function RUTA_CARPETA_FACTURACION_MASIVA(ByVal codColegiado As String, ByVal Numfact As String, Optional CODIGO As String = "CIP") As String
        Dim vruta As String 'ruta y nombre final de la factura
        Dim vanio As String
        Dim vmes As String
        Dim numCOLEGIADO As String
        Try
            vanio = Year(G_FechaServidor_S)
            vmes = Month(G_FechaServidor_S)
            numCOLEGIADO = PonerrellenocadIzq(codColegiado, 6, "0")

            ' Primero comprueba si existe el dirtectorio de facturación masiva
            ' Si no existe lo crea
            If System.IO.Directory.Exists(G_CarpetaFacturacionMasiva) = False Then
                Dim di = System.IO.Directory.CreateDirectory(G_CarpetaFacturacionMasiva)
            End If

            If System.IO.Directory.Exists(G_CarpetaFacturacionMasiva & "\" & vanio) = False Then
                Dim di = System.IO.Directory.CreateDirectory(G_CarpetaFacturacionMasiva & "\" & vanio)
            End If
            If System.IO.Directory.Exists(G_CarpetaFacturacionMasiva & "\" & vanio & "\" & vmes) = False Then
                Dim di = System.IO.Directory.CreateDirectory(G_CarpetaFacturacionMasiva & "\" & vanio & "\" & vmes)
            End If

            vruta = G_CarpetaFacturacionMasiva & "\" & vanio & "\" & vmes & "\C" & numCOLEGIADO & CODIGO & Numfact & ".pdf"

            Return vruta

        Catch ex As Exception
            AlmacenarERROR("Incidencia-396", " posiblemente no esta creada la variable: G_CarpetaFacturacionMasiva " & ex.Message, "RUTA_CARPETA_FACTURACION_MASIVA")
        End Try
    End Function

    ''' <summary>
    ''' Returns the upper-case Spanish month name for 1 to 12; any other number returns Nothing.
    ''' </summary>
    Function F_mes(ByVal mesInte As Integer) As String
        Dim Mes As String
        Select Case mesInte
            Case 1
                Mes = "ENERO"
            Case 2
                Mes = "FEBRERO"
            Case 3
                Mes = "MARZO"
            Case 4
                Mes = "ABRIL"
            Case 5
                Mes = "MAYO"
            Case 6
                Mes = "JUNIO"
            Case 7
                Mes = "JULIO"
            Case 8
                Mes = "AGOSTO"
            Case 9
                Mes = "SEPTIEMBRE"
            Case 10
                Mes = "OCTUBRE"
            Case 11
                Mes = "NOVIEMBRE"
            Case 12
                Mes = "DICIEMBRE"
        End Select
        F_mes = Mes
    End Function

    ''' <summary>
    ''' Key filter for numeric text boxes, where True means the key is rejected. Control keys and
    ''' digits pass, and a '.' or ',' passes only while the text does not yet contain that same
    ''' character. With '3.5' typed, another '.' returns True while ',' still returns False, so each
    ''' separator can appear once.
    ''' </summary>
    Function IntegridadNumerica(ByVal Caracter As Char, ByVal ContenidoTextBox As String) As Boolean

        If Char.IsControl(Caracter) Then 'teclas de control

            Return False
        ElseIf Asc(Caracter) = 46 Then ' 46 punto decimal

            If InStr(ContenidoTextBox, ".") = 0 Then
                Return False
            Else
                Return True
            End If

        ElseIf Asc(Caracter) = 44 Then ' 44 punto coma

            If InStr(ContenidoTextBox, ",") = 0 Then
                Return False
            Else
                Return True
            End If

        ElseIf Char.IsDigit(Caracter) Then 'solo numeros
            Return False
        Else 'teclas no numericas
            Return True
        End If

    End Function
    ''' <summary>
    ''' Appends an SMS delivery failure, with number, message text and status, to the file at
    ''' G_SMS_erroresSMS. File number 10 is shared with the error logs, and a write failure is
    ''' passed to AlmacenarERROR.
    ''' </summary>
    Public Sub AlmacenarERROR_SMS(ByVal numero As String, ByVal mensajeerror As String, ByVal FormularioOrigen As String, ByVal txtMensaje As String)
        '-----------------------------GRABAR ERROR-----------------------------------------
        Try
            FileOpen(10, G_SMS_erroresSMS, OpenMode.Append)
            PrintLine(10, "------ galvaTor 4 (" & G_FechaServidor_S & " " & CStr(Now.ToShortTimeString) & ") usuario: " & G_Usuario_Nombre & " Versión " & Mi_Version)
            PrintLine(10, "       - Numero: " & numero)
            PrintLine(10, "       - Mensaje: " & txtMensaje)
            PrintLine(10, "       - Estado: " & mensajeerror)
            PrintLine(10, "       - " & FormularioOrigen)
            FileClose(10)

        Catch ex As Exception
            AlmacenarERROR("Incidencia-354-1", ex.Message, "AlmacenarERROR_SMS")
        End Try

    End Sub

    ''' <summary>
    ''' OpenMode.Output truncates the SMS error file, and PrintLine leaves a single empty line, so
    ''' the file exists but holds no entries.
    ''' </summary>
    Public Sub AlmacenarERROR_SMS_LIMPIAR_ERRORES()
        '-----------------------------GRABAR ERROR-----------------------------------------
        Try


            FileOpen(10, G_SMS_erroresSMS, OpenMode.Output)
            PrintLine(10)
            FileClose(10)

        Catch ex As Exception
            AlmacenarERROR("Incidencia-354-2", ex.Message, "AlmacenarERROR_SMS")
        End Try

    End Sub

    ''' <summary>
    ''' Fetches URL with an HTTP GET and returns the body as text. Any failure, including an HTTP
    ''' error status, which makes GetResponse throw, returns 'ERROR : ' plus the message. Callers
    ''' detect that prefix by its first five characters.
    ''' </summary>
    Function leerJson(URL As String) As String
        Try

            Dim request As System.Net.HttpWebRequest = Nothing
            Dim response As System.Net.HttpWebResponse = Nothing
            Dim reader As StreamReader
            Dim debug As String

            ' Create the web request  
            request = DirectCast(WebRequest.Create(URL), HttpWebRequest)

            ' Get response  
            response = DirectCast(request.GetResponse(), HttpWebResponse)

            ' Get the response stream into a reader
            reader = New StreamReader(response.GetResponseStream())

            'Read the whole contents and return as a string
            debug = reader.ReadToEnd()

            leerJson = debug
        Catch ex As Exception
            leerJson = "ERROR : " & ex.Message
        End Try

    End Function
    ''' <summary>
    ''' Downloads the update list as JSON. It returns the subjects of entries meant for every
    ''' province or for G_ProvinciaColegio, one per line under a header that shows a version. It
    ''' returns "" when the download fails, nothing applies, or parsing throws, which is logged as
    ''' Incidencia-395.
    ''' </summary>
    Function BuscarActualizaciones_OnLine() As String
        Dim RetornaMensaje As String = ""
        Dim buscacli As String
        Dim asunto, ascolegios As String
        Dim fechafin, fechacreacion As Date
        Dim newid As Long
        Dim separador As String
        Dim mensajeVersion As String = ""
        Try
            separador = ""
            buscacli = ""
            mensajeVersion = ""


            Dim respuesta As String
            respuesta = leerJson("http://actualizaciones.example/webservice/actualizaciones.asmx/modelo_actualizaciones")

            'JSON parse para obtener la ultima revision
            If Mid(respuesta, 1, 5) <> "ERROR" Then

                Dim br As JObject = JObject.Parse(respuesta)

                Dim items As List(Of JToken) = br.Children().ToList()

                Dim textoerroresparse As String = ""


                ' step through top-level children
                For Each item As JProperty In items

                    item.CreateReader()
                    Select Case item.Name
                        ' Only the top-level property 'actualizaciones' is read. Its value is
                        ' walked as a list of objects, and other properties are ignored.
                        Case "actualizaciones"

                            For Each tokens As JObject In item.Values
                                If Not IsDBNull(tokens("Aversion")) Then
                                    ' Each entry overwrites the version, so the header shows the
                                    ' version of the last entry in the list, whether or not that
                                    ' entry matched the province.
                                    mensajeVersion = tokens("Aversion")
                                    mensajeVersion = "Actualizaciones Versión(" & mensajeVersion & "):"
                                End If

                                If Not IsDBNull(tokens("Aid")) Then
                                    newid = tokens("Aid")
                                End If

                                If Not IsDBNull(tokens("Aasunto")) Then
                                    asunto = tokens("Aasunto")
                                End If
                                If Not IsDate(tokens("Afechafin")) Then
                                    fechafin = tokens("Afechafin")
                                End If
                                If Not IsDate(tokens("AfechaCreacion")) Then
                                    fechacreacion = tokens("Afechacreacion")
                                End If

                                ascolegios = ""
                                If Not IsDBNull(tokens("Acolegios")) Then
                                    ascolegios = tokens("Acolegios")
                                End If

                                ' An empty Acolegios means the entry applies to everyone;
                                ' otherwise it must equal the province, ignoring case and
                                ' surrounding spaces. Entries for '' and 'TENERIFE' both appear
                                ' for that province, but an entry for another province does not.
                                If ascolegios = "" Or UCase(Trim(ascolegios)) = UCase(G_ProvinciaColegio) Then
                                    RetornaMensaje = RetornaMensaje & separador & " - " & asunto
                                    separador = vbCrLf
                                End If

                            Next

                    End Select

                Next

                If RetornaMensaje <> "" Then
                    ' Result shape: 'Actualizaciones Versión(v):', a line break, ' - subject1', a
                    ' line break, ' - subject2'.
                    RetornaMensaje = mensajeVersion & vbCrLf & RetornaMensaje
                End If

            End If


        Catch ex As Exception
            RetornaMensaje = ""
            AlmacenarERROR("Incidencia-395", ex.Message, "json")
        End Try
        Return RetornaMensaje
    End Function


    ''' <summary>
    ''' Inserts one movement row for a contract into Contrato_Movimientos with the concept, the
    ''' description and the current user. The contract number is concatenated as digits, and the
    ''' other values are parameters. Failures are logged as Incidencia-409 along with the statement
    ''' text.
    ''' </summary>
    Sub SUB_PublicarHistoricoContratos(ByVal HC_Contrato As Long, ByVal HC_Concepto As String, ByVal Hc_Mensaje As String)
        ' ************************************************************************************************  
        ' ************************************************************************************************
        ' *  # INCIDENCIA: Incidencia-304  (SALVADA)                
        ' *  # MODIFICACIÓN: #
        ' ************************************************************************************************
        '  Campos principales  *** nombre de tabla Contrato_Movimientos
        ' integer G_Contrato (long)
        ' string HC_Concepto (string) ---> mov_Denominacion (VARCHAR(50))
        ' --- PLUS ---> Hc_Mensaje (string) ---> mov_Descripcion (VARCHAR(4000))
        ' ************************************************************************************************
        Dim CmdMovimientos As SqlClient.SqlCommand
        '=======================
        Dim sql, finsql, dato, dato2, dato3 As String
        sql = "insert into Contrato_Movimientos (mov_ncontrato,mov_denominacion,mov_descripcion,mov_usuario) VALUES (" & HC_Contrato
        finsql = ")"
        dato = ""
        dato2 = ",@concepto"
        dato3 = ",@usuario"
        Try

            CmdMovimientos = New SqlClient.SqlCommand
            CmdMovimientos.Connection = cn

            dato = Hc_Mensaje & dato ' No hay movimiento aquí, sólo error + mensaje. Pone el mensaje en lugar de cadena vacía

            CmdMovimientos.Parameters.AddWithValue("@concepto", If(HC_Concepto, ""))
            CmdMovimientos.Parameters.AddWithValue("@descripcion", dato)
            CmdMovimientos.Parameters.AddWithValue("@usuario", If(G_Usuario_Nombre, ""))
            dato = ",@descripcion"

            ' The values follow the column list: contract, @concepto, @descripcion, @usuario.
            CmdMovimientos.CommandText = sql & dato2 & dato & dato3 & finsql
            CmdMovimientos.ExecuteNonQuery()

        Catch ex As Exception
            AlmacenarERROR("Incidencia-409", ex.Message & "  SQL: " & sql & dato2 & dato & finsql, "PublicarHistoricoContratos")
        End Try
    End Sub

    ''' <summary>
    ''' Sends an HTML mail over SMTP, with settings reloaded from _adm_correoelectronico on every
    ''' call. It returns 'OK', a failure text, or a message when ParaQuien is empty. Line breaks in
    ''' the body become &lt;br /&gt;, a province-specific footer is added, and replies go to the
    ''' current user's address.
    ''' </summary>
    Function FEnviarEmail(ParaQuien As String, AsuntoMensaje As String, CuerpoMensaje As String, Optional CopiaMensaje As String = "")

        Dim lc_RetornoEmail As String = ""
        Dim separadorEmail As String = ""
        Dim Subject As String
        Dim MensajeBody As String
        Dim msg As System.Net.Mail.MailMessage
        Dim Smtp As System.Net.Mail.SmtpClient
        Dim email_a As String
        Dim email_cc As String
        Dim quien As String
        Dim lc_color_mensaje As String

        ' AL and NA have their own footer texts; all other prefixes show the college name.
        Select Case G_ProvinciaColegio_Prefijo
            Case "AL"
                lc_color_mensaje = "<br><br><br><h3>" & G_NombreColegio & "</h3><br><br><p>Esta cuenta de 'gestion@colegio.example' es usada por el Colegio solo para enviar correos. Nunca se debe responder a esta cuenta. Si desea responder, utilice la cuenta que aparece en 'Responder a'. De no hacerlo así, su correo nunca nos llegará.</p>"


            Case "NA"
                lc_color_mensaje = "<br><br><br><h4>Entidad Profesional Modelo<br>Calle Principal 1<br>00000 Ciudad Modelo<br>tel.: 000 000000</h4>"
            Case Else

                lc_color_mensaje = "<br><br><br><h3>" & G_NombreColegio & "</h3>"
        End Select


        If ParaQuien <> "" Then
            ConfigurarEmaildeSalida("Select * from _adm_correoelectronico")

            MensajeBody = CuerpoMensaje.Replace(vbCrLf, "<br />")

            MensajeBody = "<p>" & MensajeBody & "</p>" & lc_color_mensaje

            Subject = AsuntoMensaje

            email_a = ParaQuien
            separadorEmail = ""

            ' email_cc stays Nothing when neither copy source is set. VB compares Nothing as equal
            ' to "", so no CC is added below.
            If G_MAIL_email_copiadetodo <> "" Then
                email_cc = G_MAIL_email_copiadetodo
                separadorEmail = ","
            End If
            If CopiaMensaje <> "" Then
                ' Copy-all address A and CopiaMensaje B give 'A,B', which CC.Add accepts as a
                ' comma-separated list.
                email_cc = email_cc & separadorEmail & CopiaMensaje
            End If

            Try

                Smtp = New System.Net.Mail.SmtpClient()
                msg = New System.Net.Mail.MailMessage()

                Smtp.Credentials = New System.Net.NetworkCredential(G_MAIL_usuario, G_MAIL_password)

                Smtp.EnableSsl = G_MAIL_SSL ' ER/060
                Smtp.Port = G_MAIL_puerto ' ER/090-a
                Smtp.Host = G_MAIL_host 'ER/090-B

                msg = New System.Net.Mail.MailMessage()
                ' The sender's display name is a fixed text plus the province prefix, except for
                ' prefix IB, which uses the college name.
                quien = "syveZo" & G_ProvinciaColegio_Prefijo
                Select Case G_ProvinciaColegio_Prefijo
                    Case "IB"
                        quien = G_NombreColegio

                    Case Else

                End Select
                msg.From = New System.Net.Mail.MailAddress(G_MAIL_email_From, quien)
                msg.To.Add(email_a)
                If email_cc <> "" Then msg.CC.Add(email_cc)
                ' ReplyTo uses G_Usuario_Mail. An empty or malformed value throws here, and the
                ' send is reported as failed.
                msg.ReplyTo = New System.Net.Mail.MailAddress(G_Usuario_Mail)
                msg.Subject = Subject
                msg.Body = MensajeBody
                msg.IsBodyHtml = True
                Smtp.Send(msg) 'Enviamos el mensaje
                lc_RetornoEmail = "OK"
            Catch ex As Exception
                lc_RetornoEmail = "¡¡¡ Falló el envío !!!"
                AlmacenarERROR("Incidencia-410", ex.Message, "email-Envío")

            Finally
                ' Both objects are checked for Nothing because a constructor may have thrown
                ' before assigning them.
                If msg IsNot Nothing Then msg.Dispose()
                If Smtp IsNot Nothing Then Smtp.Dispose()
            End Try
        Else
            lc_RetornoEmail = "Debe indicar un correo de destino. Campo 'Para'"

        End If
        Return lc_RetornoEmail


    End Function
    ''' <summary>
    ''' Extracts page Pagina_Extraer, counted from 1, of sourcePdf into outPdf, replacing any
    ''' existing file. The document is created with page 1's size and rotation. A page number out of
    ''' range is logged as Incidencia-424.
    ''' </summary>
    Sub Copiar_Pagina_Datos_Contrato(sourcePdf As String, outPdf As String, Optional Pagina_Extraer As Long = 1)
        '-----------------------------------------------------------------------
        '*********************   COPIAR UN PDF    **********************
        ' Copiar_Pagina_Datos_Contrato se le pasa el Fichero original, el fichero Final y la página a extraer
        '-----------------------------------------------------------------------
        Dim manejadorInterno As Boolean = False
        Dim pdfReader As PdfReader = Nothing
        Dim pdfDoc As Document = Nothing
        Dim pdfCpy As PdfCopy = Nothing

        Try

            ' Inicializamos la clase de lectura
            pdfReader = New PdfReader(sourcePdf)

            ' Inicializamos el doc con el tamaño de la pagina en cuestion
            pdfDoc = New Document(pdfReader.GetPageSizeWithRotation(1))

            ' Inicializamos la clase de copia
            pdfCpy = New PdfCopy(pdfDoc, New FileStream(outPdf, FileMode.Create))


            pdfDoc.Open()
            pdfCpy.AddPage(pdfCpy.GetImportedPage(pdfReader, Pagina_Extraer))
            pdfDoc.Close()

            pdfReader.Close()

        Catch ex As Exception
            AlmacenarERROR("Incidencia-424", ex.Message, "funcionesContratos - Copiar_Pagina_Datos_Contrato")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the SHA-256 of the text as 64 lower-case hex characters. The text is encoded as
    ''' ASCII, which turns every non-ASCII character into '?' before hashing, so 'año' and 'a?o'
    ''' give the same hash. On an exception the exception message is returned instead of a hash.
    ''' </summary>
    Function ENCRIPTAR_SHA256(cadena As String) As String
        ' 
        Dim txtSalida As String = "NULO"

        Try
            Dim encriptador As SHA256 = SHA256.Create()
            Dim Text As ASCIIEncoding = New ASCIIEncoding()
            Dim resultvariable As StringBuilder = New StringBuilder()

            Dim textcode As Byte() = encriptador.ComputeHash(Text.GetBytes(cadena))

            Dim total As Long = CLng(textcode.Length)
            For i As Long = 0 To total - 1
                resultvariable.AppendFormat("{0:x2}", textcode(i))
            Next
            txtSalida = resultvariable.ToString()
        Catch ex As Exception
            txtSalida = ex.Message
        End Try
        Return txtSalida
    End Function



End Module

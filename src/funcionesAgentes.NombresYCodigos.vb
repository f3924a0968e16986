Partial Module funcionesAgentes

#Region "EN TRABAJO"

    ''' <summary>
    ''' Returns the text before the first comma, trimmed, taken as the surnames. For "López García,
    ''' Ana" the comma is at 13, so Donde is 12 and the result is "López García". With no comma, or
    ''' a comma as the first character, Donde is not above 0 and the result is "".
    ''' </summary>
    Public Function SacarApellidos(ByVal texto As String) As String

        SacarApellidos = ""

        Dim Donde As Long = 0
        Dim Cadena As String = Trim(texto)

        Donde = InStr(1, Cadena, ",") - 1

        If Donde > 0 Then SacarApellidos = Mid(Cadena, 1, Donde)
        SacarApellidos = Trim(SacarApellidos)

        If SacarApellidos <> "" Then

            Return SacarApellidos

        Else

            Return ""

        End If

    End Function

    ''' <summary>
    ''' Returns the trimmed text after the first comma, taken as the given name. For "López García,
    ''' Ana" (17 characters) Donde is 14 and Longitud is 4, which gives " Ana" and then "Ana" after
    ''' the trim.
    ''' </summary>
    Public Function SacarNombre(ByVal texto As String) As String

        SacarNombre = ""

        Dim Donde As Long = 0
        Dim Longitud As Long = 0

        Dim Cadena As String = Trim(texto)

        ' With no comma InStr gives 0, so Donde is 1 and the check below leaves the result "". A
        ' comma as the last character gives a Longitud of 0, which also yields "".
        Donde = InStr(1, Cadena, ",") + 1

        Longitud = Len(Cadena) - Donde + 1

        If Donde > 1 Then SacarNombre = Mid(Cadena, Donde, Longitud)
        SacarNombre = Trim(SacarNombre)

        If SacarNombre <> "" Then

            Return SacarNombre

        Else

            Return ""

        End If

    End Function

    ''' <summary>
    ''' Builds a display name for the member rows picked by vWhere. That text is appended as it
    ''' stands after the table name, so it must carry its own WHERE clause. With several rows, the
    ''' last one with a non-null name wins. With no rows the result is "".
    ''' </summary>
    Public Function Don_Colegiado(ByVal vWhere As String, Optional ByVal Don As Boolean = True) As String

        Dim NombreColegiado As String = ""

        Dim sql As String = "select nombre, sexo from colegiados " & vWhere
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, cn)
        Dim Datos As New DataTable

        Dim NombreReal As String
        Dim Apellidos As String
        Dim NombreCompleto As String
        Dim textoDon As String = ""

        Try
            Using rd As SqlClient.SqlDataReader = cmd.ExecuteReader
                Datos.Load(rd)
            End Using

            For Each row As DataRow In Datos.Rows
                If Not IsDBNull(row("Nombre")) Then
                    NombreCompleto = row("Nombre")

                    NombreReal = SacarNombre(NombreCompleto)
                    Apellidos = SacarApellidos(NombreCompleto)

                    textoDon = ""

                    If Don Then

                        ' Only the exact sexo values listed below set a courtesy prefix. Any other
                        ' value, a null, or Don = False leaves the name without one.
                        If Not IsDBNull(row.Item("sexo")) Then
                            Select Case row.Item("sexo")
                                Case "M", "H", "HOMBRE", "Hombre"
                                    textoDon = "Don "
                                Case "Mujer", "F", "Femenino", "MUJER", "Mujer"
                                    textoDon = "Doña "
                            End Select
                        End If

                    End If

                    NombreColegiado = textoDon & NombreCompleto

                    ' A stored name in "Apellidos, Nombre" form is turned around, so "López, Ana"
                    ' for a woman gives "Doña Ana López". A name with no comma keeps its stored
                    ' order after the prefix.
                    If NombreReal <> "" Or Apellidos <> "" Then
                        NombreColegiado = textoDon & Trim(NombreReal) + " " + Trim(Apellidos)
                    End If

                End If

            Next

            Datos = Nothing
            cmd = Nothing

        Catch ex As Exception
            AlmacenarERROR("Incidencia-229", " Don_Colegiado - " & ex.Message, "Don_Colegiado", False)
            ' On any failure the result is a single space rather than "".
            NombreColegiado = " "
        End Try

        Return NombreColegiado

    End Function

#Region "Interno"

    ''' <summary>
    ''' Maps the official member code to the internal ccolegiado on the cn connection. If several
    ''' rows match, the last non-null value wins. No match, or an error, leaves the result at 0.
    ''' </summary>
    Public Function fCodigoColegiadoInterno(ByVal ccolegiadooficial As String) As Long
        Dim sql As String = "Select ccolegiado from colegiados where ccolegiadooficial=@ccolegiadooficial"
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, cn)
        ' A Nothing argument is sent as an empty string, so the parameter always carries a value.
        cmd.Parameters.AddWithValue("@ccolegiadooficial", If(ccolegiadooficial, ""))
        Dim Datos As New DataTable

        fCodigoColegiadoInterno = 0

        Try
            Datos.Load(cmd.ExecuteReader)
            For Each row As DataRow In Datos.Rows
                If Not IsDBNull(row.Item(0)) Then
                    fCodigoColegiadoInterno = row.Item(0)
                End If
            Next
            Datos = Nothing
            cmd = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-66", "al buscar: " & ccolegiadooficial, "FuncionesGenerales-fCodigoColegiadoInterno", False)
        End Try
    End Function

    ''' <summary>
    ''' The query selects the same column it filters on. It therefore returns the given code, as a
    ''' Long, when a CLIENTES row has it, and 0 when none does or the read fails.
    ''' </summary>
    Public Function fCodigoClienteInterno(ByVal codigo As String) As Long
        Dim sql As String = "Select ccliente from CLIENTES where ccliente=@codigo"
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@codigo", codigo)
        Dim Datos As New DataTable

        fCodigoClienteInterno = 0

        Try
            Datos.Load(cmd.ExecuteReader)
            For Each row As DataRow In Datos.Rows
                If Not IsDBNull(row.Item(0)) Then
                    fCodigoClienteInterno = row.Item(0)
                End If
            Next
            Datos = Nothing
            cmd = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-73", "Codigo Cliente no encontrado: " & codigo, "FuncionesGenerales-fCodigoClienteInterno", False)
        End Try

    End Function

#End Region

#Region "EXTRANET"

    ''' <summary>
    ''' Does the reverse of fCodigoColegiadoInterno on cn, turning the internal code into the
    ''' official one. It returns "" when no row matches or the read fails.
    ''' </summary>
    Public Function fccolegiadooficial(ByVal ccolegiado As Long) As String
        Dim sql As String = "Select ccolegiadooficial from colegiados where ccolegiado=" & ccolegiado
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, cn)
        Dim Datos As New DataTable

        fccolegiadooficial = ""

        Try
            Datos.Load(cmd.ExecuteReader)
            For Each row As DataRow In Datos.Rows
                If Not IsDBNull(row.Item(0)) Then
                    fccolegiadooficial = row.Item(0)
                End If
            Next
            Datos = Nothing
            cmd = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-67", "al buscar: " & ccolegiado, "FuncionesGenerales-fccolegiadooficial", False)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same lookup as fccolegiadooficial, but reads from cnExtranet instead of cn.
    ''' </summary>
    Public Function fccolegiadooficial_Cloud(ByVal ccolegiado As Long) As String
        Dim sql As String = "Select ccolegiadooficial from colegiados where ccolegiado=" & ccolegiado
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, cnExtranet)
        Dim Datos As New DataTable

        fccolegiadooficial_Cloud = ""

        Try
            Datos.Load(cmd.ExecuteReader)
            For Each row As DataRow In Datos.Rows
                If Not IsDBNull(row.Item(0)) Then
                    fccolegiadooficial_Cloud = row.Item(0)
                End If
            Next
            Datos = Nothing
            cmd = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-xx", "al buscar: " & ccolegiado, "FuncionesGenerales-fccolegiadooficial_Cloud", False)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same lookup as fCodigoColegiadoInterno, read from cnExtranet, and likewise gives 0
    ''' when nothing matches or the read fails.
    ''' </summary>
    Public Function fCodigoColegiadoInterno_Cloud(ByVal ccolegiadooficial As String) As Long
        Dim sql As String = "Select ccolegiado from colegiados where ccolegiadooficial=@ccolegiadooficial"
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, cnExtranet)
        cmd.Parameters.AddWithValue("@ccolegiadooficial", If(ccolegiadooficial, ""))
        Dim Datos As New DataTable

        fCodigoColegiadoInterno_Cloud = 0

        Try
            Datos.Load(cmd.ExecuteReader)
            For Each row As DataRow In Datos.Rows
                If Not IsDBNull(row.Item(0)) Then
                    fCodigoColegiadoInterno_Cloud = row.Item(0)
                End If
            Next
            Datos = Nothing
            cmd = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-xx", "al buscar: " & ccolegiadooficial, "FuncionesGenerales-fCodigoColegiadoInterno_Cloud", False)
        End Try
    End Function

#End Region

#End Region

End Module

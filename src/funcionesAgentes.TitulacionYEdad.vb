' Builds readable descriptions of a member's qualifications from their row in the colegiados
' table, and turns a date string into an age in whole years. Both qualification functions read
' with the shared connection cn and, on an exception, report it through AlmacenarERROR instead of
' throwing. TitulacionColegiado_Detalle checks eight qualification flags, uses the masculine or
' feminine form of each title, and adds its date and school. TitulacionColegiado gives a short
' masculine list of three of those flags. F_Edad and F_Edad_en_Anios measure age against
' G_FechaServidor_S, not the local clock.
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.Drawing
Imports System.Security.Cryptography
Imports System.Web
Imports System.Runtime.InteropServices

Partial Module funcionesAgentes

#Region "Colegiado"


    ''' <summary>
    ''' TIPO 1 returns one title per line, for example "Aparejador (date) - school". TIPO 2 returns
    ''' a comment block of "- " lines that have the completion year and an indented school line. Any
    ''' other TIPO returns Nothing. Both strings are built together in a single pass, and TIPO only
    ''' picks which one comes back.
    ''' </summary>
    Public Function TitulacionColegiado_Detalle(ByVal CCOLEGIADO As Long, Optional ByVal TIPO As Integer = 1) As String
        Dim RETORNO_Titulaciones As String = ""
        Dim RETORNO_Comentario As String = ""
        ' There is one title slot for each flag, but StrComentario0, StrFecha0 and StrComentario1
        ' are shared by all eight blocks. Each block after the first overwrites them before it
        ' appends.
        Dim StrTitulacion0 As String = ""
        Dim StrTitulacion1 As String = ""
        Dim StrTitulacion2 As String = ""
        Dim StrTitulacion3 As String = ""
        Dim StrTitulacion4 As String = ""
        Dim StrTitulacion5 As String = ""
        Dim StrTitulacion6 As String = ""
        Dim StrTitulacion7 As String = ""
        Dim StrComentario0 As String = ""
        Dim StrFecha0 As String = ""
        Dim StrComentario1 As String = ""

        Try

            Dim cmdLectura As SqlClient.SqlCommand


            ' The numeric id is concatenated straight into the query text, so the query selects
            ' every column of the matching colegiados rows.
            cmdLectura = New SqlClient.SqlCommand("Select *  from colegiados where ccolegiado =" & CCOLEGIADO, cn)

            Dim Titulaciones As New DataTable

            ' The masculine form is the default. The feminine form is used only when sexo reads
            ' "MUJER" in any letter case. A null sexo, or any other value, keeps the masculine
            ' titles.
            Dim ES_VARON As Boolean = True
            Titulaciones.Load(cmdLectura.ExecuteReader)
            ' The title variables are declared outside this loop and are never cleared per row. If
            ' a second row is returned, every title already set is appended again along with that
            ' row's titles.
            For Each Titulacion As DataRow In Titulaciones.Rows
                If Not IsDBNull(Titulacion!sexo) Then
                    If UCase(Titulacion!sexo) = "HOMBRE" Then
                        ES_VARON = True
                    End If
                    If UCase(Titulacion!sexo) = "MUJER" Then
                        ES_VARON = False
                    End If
                End If

                If Not IsDBNull(Titulacion!vuAparejador) Then
                    ' The flag is used as a Boolean through late binding. A value that cannot
                    ' convert to Boolean throws, and the Catch below handles it.
                    If Titulacion!vuAparejador Then
                        If ES_VARON = True Then
                            StrTitulacion0 = "Aparejador"
                            StrComentario0 = "Aparejador"
                        Else
                            StrTitulacion0 = "Aparejadora"
                            StrComentario0 = "Aparejadora"
                        End If

                        ' The title shows the full date value as text, while the comment keeps
                        ' only the year. For example, a completion date in 1995 gives StrFecha0 "-
                        ' Estudios finalizados en 1995".
                        If IsDate(Titulacion!cfechafintitulacion0) Then
                            StrTitulacion0 = StrTitulacion0 & " (" & Titulacion!cfechafintitulacion0 & ")"
                            StrFecha0 = "- Estudios finalizados en " & Year(Titulacion!cfechafintitulacion0)
                        End If
                        If Not IsDBNull(Titulacion!Escuela01) Then
                            StrTitulacion0 = StrTitulacion0 & " - " & Titulacion!Escuela01

                            ' Mid drops the first two characters of the school value for the
                            ' comment line. A value of two characters or fewer leaves the line
                            ' empty.
                            StrComentario1 = vbNewLine & "  " & Mid(Titulacion!Escuela01, 3)
                        End If

                    End If

                End If
                ' The first title is stored without a leading line break, and later ones are
                ' prefixed with vbNewLine. The comment line joins the title, year and school with
                ' no space, for example "- Aparejador- Estudios finalizados en 1995" followed by
                ' the indented school line.
                If StrTitulacion0 <> "" Then
                    If RETORNO_Titulaciones <> "" Then
                        RETORNO_Titulaciones = RETORNO_Titulaciones & vbNewLine & StrTitulacion0

                        RETORNO_Comentario = RETORNO_Comentario & vbNewLine & "- " & StrComentario0 & StrFecha0 & StrComentario1
                    Else
                        RETORNO_Titulaciones = RETORNO_Titulaciones & StrTitulacion0

                        RETORNO_Comentario = "- " & StrComentario0 & StrFecha0 & StrComentario1
                    End If

                End If
                If Not IsDBNull(Titulacion!vuArquitectoTecnico) Then
                    If Titulacion!vuArquitectoTecnico Then
                        If ES_VARON = True Then
                            StrTitulacion1 = "Arquitecto Técnico"
                            StrComentario0 = StrTitulacion1
                        Else
                            StrTitulacion1 = "Arquitecta Técnica"
                            StrComentario0 = StrTitulacion1
                        End If
                        ' The year and school left by an earlier block must be cleared here.
                        ' Otherwise a title that has no date or school would show the previous
                        ' title's year and school in its comment line.
                        StrFecha0 = ""
                        StrComentario1 = ""
                        If IsDate(Titulacion!cfechafintitulacion1) Then
                            StrTitulacion1 = StrTitulacion1 & " (" & Titulacion!cfechafintitulacion1 & ")"
                            StrFecha0 = "- Estudios finalizados en " & Year(Titulacion!cfechafintitulacion1)
                        End If
                        If Not IsDBNull(Titulacion!Escuela02) Then
                            StrTitulacion1 = StrTitulacion1 & " - " & Titulacion!Escuela02
                            StrComentario1 = vbNewLine & "  " & Mid(Titulacion!Escuela02, 3)
                        End If
                    End If
                End If
                ' This title is appended only when its flag was true. When the flag is false,
                ' StrComentario0 still holds an earlier title's text, but it is not used.
                If StrTitulacion1 <> "" Then
                    If RETORNO_Titulaciones <> "" Then
                        RETORNO_Titulaciones = RETORNO_Titulaciones & vbNewLine & StrTitulacion1

                        RETORNO_Comentario = RETORNO_Comentario & vbNewLine & "- " & StrComentario0 & StrFecha0 & StrComentario1
                    Else
                        RETORNO_Titulaciones = RETORNO_Titulaciones & StrTitulacion1

                        RETORNO_Comentario = "- " & StrComentario0 & StrFecha0 & StrComentario1
                    End If

                End If
                If Not IsDBNull(Titulacion!vuIngenieroEdificacion) Then
                    If Titulacion!vuIngenieroEdificacion Then
                        If ES_VARON = True Then
                            ' This block uses the same append pattern as the others: it resets the
                            ' shared pieces, adds an optional date and school, and then appends.
                            StrTitulacion2 = "Graduado en Ingeniería de Edificación"
                            StrComentario0 = StrTitulacion2
                        Else
                            StrTitulacion2 = "Graduada en Ingeniería de Edificación"
                            StrComentario0 = StrTitulacion2
                        End If

                        StrFecha0 = ""
                        StrComentario1 = ""
                        If IsDate(Titulacion!cfechafintitulacion2) Then
                            StrTitulacion2 = StrTitulacion2 & " (" & Titulacion!cfechafintitulacion2 & ")"
                            StrFecha0 = "- Estudios finalizados en " & Year(Titulacion!cfechafintitulacion2)
                        End If
                        If Not IsDBNull(Titulacion!Escuela03) Then
                            StrTitulacion2 = StrTitulacion2 & " - " & Titulacion!Escuela03
                            StrComentario1 = vbNewLine & "  " & Mid(Titulacion!Escuela03, 3)
                        End If


                    End If
                End If

                If StrTitulacion2 <> "" Then
                    If RETORNO_Titulaciones <> "" Then
                        RETORNO_Titulaciones = RETORNO_Titulaciones & vbNewLine & StrTitulacion2

                        RETORNO_Comentario = RETORNO_Comentario & vbNewLine & "- " & StrComentario0 & StrFecha0 & StrComentario1
                    Else
                        RETORNO_Titulaciones = RETORNO_Titulaciones & StrTitulacion2

                        RETORNO_Comentario = "- " & StrComentario0 & StrFecha0 & StrComentario1
                    End If

                End If

                If Not IsDBNull(Titulacion!vuTitulacion1) Then
                    If Titulacion!vuTitulacion1 Then
                        If ES_VARON = True Then
                            StrTitulacion3 = "Graduado en Edificación"
                            StrComentario0 = StrTitulacion3
                        Else
                            StrTitulacion3 = "Graduada en Edificación"
                            StrComentario0 = StrTitulacion3
                        End If

                        StrFecha0 = ""
                        StrComentario1 = ""
                        ' From this block on, the dates come from the vufechatitulacionN columns
                        ' rather than cfechafintitulacionN, and the schools come from Escuela04
                        ' onward.
                        If IsDate(Titulacion!vufechatitulacion1) Then
                            StrTitulacion3 = StrTitulacion3 & " (" & Titulacion!vufechatitulacion1 & ")"
                            StrFecha0 = "- Estudios finalizados en " & Year(Titulacion!vufechatitulacion1)
                        End If
                        If Not IsDBNull(Titulacion!Escuela04) Then
                            StrTitulacion3 = StrTitulacion3 & " - " & Titulacion!Escuela04
                            StrComentario1 = vbNewLine & "  " & Mid(Titulacion!Escuela04, 3)
                        End If


                    End If
                End If
                If StrTitulacion3 <> "" Then
                    If RETORNO_Titulaciones <> "" Then
                        RETORNO_Titulaciones = RETORNO_Titulaciones & vbNewLine & StrTitulacion3

                        RETORNO_Comentario = RETORNO_Comentario & vbNewLine & "- " & StrComentario0 & StrFecha0 & StrComentario1
                    Else
                        RETORNO_Titulaciones = RETORNO_Titulaciones & StrTitulacion3

                        RETORNO_Comentario = "- " & StrComentario0 & StrFecha0 & StrComentario1
                    End If

                End If
                If Not IsDBNull(Titulacion!vuTitulacion2) Then
                    If Titulacion!vuTitulacion2 Then
                        If ES_VARON = True Then
                            StrTitulacion4 = "Graduado en Ciencia y Tecnología de la Edificación"
                            StrComentario0 = StrTitulacion4
                        Else
                            StrTitulacion4 = "Graduada en Ciencia y Tecnología de la Edificación"
                            StrComentario0 = StrTitulacion4
                        End If

                        StrFecha0 = ""
                        StrComentario1 = ""
                        If IsDate(Titulacion!vufechatitulacion2) Then
                            StrTitulacion4 = StrTitulacion4 & " (" & Titulacion!vufechatitulacion2 & ")"
                            StrFecha0 = "- Estudios finalizados en " & Year(Titulacion!vufechatitulacion2)
                        End If
                        If Not IsDBNull(Titulacion!Escuela05) Then
                            StrTitulacion4 = StrTitulacion4 & " - " & Titulacion!Escuela05
                            StrComentario1 = vbNewLine & "  " & Mid(Titulacion!Escuela05, 3)
                        End If


                    End If
                End If
                If StrTitulacion4 <> "" Then
                    If RETORNO_Titulaciones <> "" Then
                        RETORNO_Titulaciones = RETORNO_Titulaciones & vbNewLine & StrTitulacion4

                        RETORNO_Comentario = RETORNO_Comentario & vbNewLine & "- " & StrComentario0 & StrFecha0 & StrComentario1
                    Else
                        RETORNO_Titulaciones = RETORNO_Titulaciones & StrTitulacion4

                        RETORNO_Comentario = "- " & StrComentario0 & StrFecha0 & StrComentario1
                    End If

                End If
                If Not IsDBNull(Titulacion!vuTitulacion3) Then
                    If Titulacion!vuTitulacion3 Then
                        ' Both branches give the same text, so this title reads the same whatever
                        ' the value of sexo.
                        If ES_VARON = True Then
                            StrTitulacion5 = "Título Europeo Reconocido"
                            StrComentario0 = StrTitulacion5
                        Else
                            StrTitulacion5 = "Título Europeo Reconocido"
                            StrComentario0 = StrTitulacion5
                        End If

                        StrFecha0 = ""
                        StrComentario1 = ""
                        If IsDate(Titulacion!vufechatitulacion3) Then
                            StrTitulacion5 = StrTitulacion5 & " (" & Titulacion!vufechatitulacion3 & ")"
                            StrFecha0 = "- Estudios finalizados en " & Year(Titulacion!vufechatitulacion3)
                        End If
                        If Not IsDBNull(Titulacion!Escuela06) Then
                            StrTitulacion5 = StrTitulacion5 & " - " & Titulacion!Escuela06
                            StrComentario1 = vbNewLine & "  " & Mid(Titulacion!Escuela06, 3)
                        End If



                    End If
                End If
                If StrTitulacion5 <> "" Then
                    If RETORNO_Titulaciones <> "" Then
                        RETORNO_Titulaciones = RETORNO_Titulaciones & vbNewLine & StrTitulacion5

                        RETORNO_Comentario = RETORNO_Comentario & vbNewLine & "- " & StrComentario0 & StrFecha0 & StrComentario1
                    Else
                        RETORNO_Titulaciones = RETORNO_Titulaciones & StrTitulacion5

                        RETORNO_Comentario = "- " & StrComentario0 & StrFecha0 & StrComentario1
                    End If

                End If
                If Not IsDBNull(Titulacion!vuTitulacion4) Then
                    If Titulacion!vuTitulacion4 Then
                        If ES_VARON = True Then
                            ' Both branches give the same text here as well, so sexo does not
                            ' change this title.
                            StrTitulacion6 = "Título Europeo Homologado"
                            StrComentario0 = StrTitulacion6
                        Else
                            StrTitulacion6 = "Título Europeo Homologado"
                            StrComentario0 = StrTitulacion6
                        End If

                        StrFecha0 = ""
                        StrComentario1 = ""
                        If IsDate(Titulacion!vufechatitulacion4) Then
                            StrTitulacion6 = StrTitulacion6 & " (" & Titulacion!vufechatitulacion4 & ")"
                            StrFecha0 = "- Estudios finalizados en " & Year(Titulacion!vufechatitulacion4)
                        End If

                        If Not IsDBNull(Titulacion!Escuela07) Then
                            StrTitulacion6 = StrTitulacion6 & " - " & Titulacion!Escuela07
                            StrComentario1 = vbNewLine & "  " & Mid(Titulacion!Escuela07, 3)
                        End If

                    End If
                End If
                If StrTitulacion6 <> "" Then
                    If RETORNO_Titulaciones <> "" Then
                        RETORNO_Titulaciones = RETORNO_Titulaciones & vbNewLine & StrTitulacion6

                        RETORNO_Comentario = RETORNO_Comentario & vbNewLine & "- " & StrComentario0 & StrFecha0 & StrComentario1
                    Else
                        RETORNO_Titulaciones = RETORNO_Titulaciones & StrTitulacion6

                        RETORNO_Comentario = "- " & StrComentario0 & StrFecha0 & StrComentario1
                    End If

                End If
                ' This is the last of the eight blocks. The order of the blocks fixes the order in
                ' which the titles appear in both outputs.
                If Not IsDBNull(Titulacion!vuTitulacion5) Then
                    If Titulacion!vuTitulacion5 Then
                        If ES_VARON = True Then
                            StrTitulacion7 = "Graduado en Arquitectura Técnica"
                            StrComentario0 = StrTitulacion7
                        Else
                            StrTitulacion7 = "Graduada en Arquitectura Técnica"
                            StrComentario0 = StrTitulacion7
                        End If

                        StrFecha0 = ""
                        StrComentario1 = ""
                        If IsDate(Titulacion!vufechatitulacion5) Then
                            StrTitulacion7 = StrTitulacion7 & " (" & Titulacion!vufechatitulacion5 & ")"
                            StrFecha0 = "- Estudios finalizados en " & Year(Titulacion!vufechatitulacion5)
                        End If
                        If Not IsDBNull(Titulacion!Escuela08) Then
                            StrTitulacion7 = StrTitulacion7 & " - " & Titulacion!Escuela08
                            StrComentario1 = vbNewLine & "  " & Mid(Titulacion!Escuela08, 3)
                        End If
                    End If
                End If
                If StrTitulacion7 <> "" Then
                    If RETORNO_Titulaciones <> "" Then
                        RETORNO_Titulaciones = RETORNO_Titulaciones & vbNewLine & StrTitulacion7

                        RETORNO_Comentario = RETORNO_Comentario & vbNewLine & "- " & StrComentario0 & StrFecha0 & StrComentario1
                    Else
                        RETORNO_Titulaciones = RETORNO_Titulaciones & StrTitulacion7

                        RETORNO_Comentario = "- " & StrComentario0 & StrFecha0 & StrComentario1
                    End If

                End If

            Next

            Titulaciones = Nothing
            cmdLectura = Nothing

        Catch ex As Exception
            ' The error is logged without being rethrown. Because the return is chosen after the
            ' Try, the caller still receives whatever titles were built before the failure.
            AlmacenarERROR("Incidencia-310", ex.Message, "fContratos - TitulacionColegiado", False)
        End Try

        ' Both strings are complete at this point, and TIPO only decides which one is returned.
        Select Case TIPO
            Case 1
                Return RETORNO_Titulaciones
            Case 2
                Return RETORNO_Comentario
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' This function returns a one-line list built from only three flags, always in the masculine
    ''' form, with no dates or schools. If an exception occurs it returns Nothing, and if no row
    ''' matches or no flag is set it returns an empty string.
    ''' </summary>
    Public Function TitulacionColegiado(ByVal CCOLEGIADO As Long) As String

        Dim Retorno As String = Nothing
        Try

            Dim RETORNO_Titulado As String = ""

            Dim dt_LECTURA As New DataTable
            Dim SQL As String
            ' Only the three flag columns are read, and the id is concatenated into the SQL text
            ' the same way as in the detailed version.
            SQL = "SELECT " & "vuAparejador, vuArquitectoTecnico, vuIngenieroEdificacion FROM colegiados WHERE ccolegiado=" _
                & CCOLEGIADO
            Dim cmdLectura As New SqlClient.SqlCommand(SQL, cn)
            dt_LECTURA = New DataTable
            dt_LECTURA.Load(cmdLectura.ExecuteReader)
            dt_LECTURA.TableName = "TABLALECTURA"
            For Each rw_LECTURA As DataRow In dt_LECTURA.Rows
                If Not IsDBNull(rw_LECTURA("vuAparejador")) Then
                    If rw_LECTURA("vuAparejador") Then
                        ' The first two titles end with " - ", but the third does not. With only
                        ' the first two set the result is "Aparejador - Arquitecto Técnico - ".
                        ' With all three set it ends with the third title.
                        RETORNO_Titulado = RETORNO_Titulado & "Aparejador - "
                    End If
                End If
                If Not IsDBNull(rw_LECTURA("vuArquitectoTecnico")) Then
                    If rw_LECTURA("vuArquitectoTecnico") Then
                        RETORNO_Titulado = RETORNO_Titulado & "Arquitecto Técnico - "
                    End If
                End If
                If Not IsDBNull(rw_LECTURA("vuIngenieroEdificacion")) Then
                    If rw_LECTURA("vuIngenieroEdificacion") Then
                        RETORNO_Titulado = RETORNO_Titulado & "Ingenerio de Edificacion"
                    End If
                End If
            Next

            dt_LECTURA = Nothing
            cmdLectura = Nothing

            ' Retorno is assigned only after the loop completes, so an exception leaves it as
            ' Nothing rather than a partial list.
            Retorno = RETORNO_Titulado

        Catch ex As Exception
            AlmacenarERROR("Incidencia-311", ex.Message, "fContratos - TitulacionColegiado", False)
        End Try
        Return Retorno
    End Function

#End Region

    ''' <summary>
    ''' This function returns text such as "24 años". A string that IsDate does not accept returns
    ''' "", and any exception also returns "".
    ''' </summary>
    Public Function F_Edad(ByVal fecha As String) As String
        Try

            Dim RETORNO_FECHA As String = ""
            Dim Years As Integer

            ' IsDate and CDate read the string using the current culture, so a day/month order
            ' that the culture does not accept makes the result "".
            If IsDate(fecha) Then
                Dim FechaMinima As New DateTime(1, 1, 1)
                Dim FechaAntigua As DateTime = CDate(fecha)
                ' The elapsed time is measured up to G_FechaServidor_S. A date later than that
                ' value gives a negative interval, and adding it to DateTime(1,1,1) below throws,
                ' so the result is "".
                Dim Intervalo As TimeSpan = G_FechaServidor_S - FechaAntigua
                ' The elapsed span is added to 1 January of year 1, and the resulting year minus
                ' one counts the whole years that have passed. For example, a birth date of
                ' 15/03/2000 with a reference date of 20/06/2024 lands in year 25, which gives 24.
                Years = (FechaMinima + Intervalo).Year - 1

                RETORNO_FECHA = CStr(Years) & " años"

            End If

            Return RETORNO_FECHA
        Catch ex As Exception

            Return ""
        End Try
    End Function
    ''' <summary>
    ''' This function uses the same calculation as F_Edad but returns the bare number, for example
    ''' "24". A date IsDate rejects still returns "", but an exception, such as a date after
    ''' G_FechaServidor_S, returns "0".
    ''' </summary>
    Public Function F_Edad_en_Anios(ByVal fecha As String) As String
        Try

            Dim RETORNO_FECHA As String = ""
            Dim Years As Integer

            If IsDate(fecha) Then
                Dim FechaMinima As New DateTime(1, 1, 1)
                Dim FechaAntigua As DateTime = CDate(fecha)
                Dim Intervalo As TimeSpan = G_FechaServidor_S - FechaAntigua
                ' Whole years are counted by placing the interval on the calendar from year 1,
                ' exactly as in F_Edad, so the two functions always agree on the number.
                Years = (FechaMinima + Intervalo).Year - 1

                RETORNO_FECHA = CStr(Years)

            End If

            Return RETORNO_FECHA
        Catch ex As Exception

            ' This is the only path that returns "0". Callers can therefore tell a failed
            ' calculation apart from input that was not a date, which returns "".
            Return "0"
        End Try
    End Function

End Module

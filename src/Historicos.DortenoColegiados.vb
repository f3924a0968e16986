' Writes a monthly fixed-width text export of the members whose COLEGIADOS.MUSAATPLUS is
' 'DORTENO', joined with their COLEGIADOS_DORTENO row, into a Catalana folder under
' syveZo.variables.G_HistoricosDiscos. The month chosen in ComboBoxMes and the year in ComboBoxAno
' name the output file and also begin every line. The form's conexion value decides which shared
' connection runs the query. Each row becomes one line of columns, appended through
' funcionesGenerales.NuevLineaDC, and the caller's counter rises once per line written.
Partial Public Class Historicos
    Inherits System.Windows.Forms.Form

#Region "Historicos"
    ''' <summary>
    ''' Colegiados is ByRef and only ever incremented, never reset here, so the caller gets its
    ''' starting value plus the number of lines written. Any exception ends the loop early and is
    ''' logged, and lines already appended stay in the file and in the count.
    ''' </summary>
    Private Sub DiscoColegiadosDorteno(ByRef Colegiados As Integer)
        Dim CommandColegiados As New SqlClient.SqlCommand
        Dim Consulta As String
        Dim tablacolegiados As New DataTable
        Dim sql As String
        Dim Mes As String
        Dim Linea As String
        Dim drColegiado As DataRow

        Linea = ""
        ' Despite its name, sql holds the output folder path, not a query; it ends in a backslash
        ' so the file name can be joined straight on.
        sql = syveZo.variables.G_HistoricosDiscos + "Catalana\"

        Try

            If System.IO.Directory.Exists(sql) = False Then
                System.IO.Directory.CreateDirectory(sql)
            End If

            ' SelectedIndex is zero-based, so the third entry (index 2) gives 3, which is filled
            ' with "0" to width 2; the year text is then added, so Mes is the two-digit month
            ' followed by the year as typed in the combo.
            Mes = funcionesGenerales.PonerrellenocadIzq(ComboBoxMes.SelectedIndex + 1, 2, "0")
            Mes += ComboBoxAno.Text

            ' Lines are later written in Append mode, so an existing file for the same month is
            ' removed first; without this a rerun would add its rows after the ones from the
            ' earlier run.
            If System.IO.File.Exists(sql + "disco_Colegiados_" + Mes + ".txt") = True Then
                My.Computer.FileSystem.DeleteFile(sql + "Disco_Colegiados_" + Mes + ".txt")
            End If

            ' The inner join keeps only members that have a matching COLEGIADOS_DORTENO row, and
            ' the filter limits them to MUSAATPLUS = 'DORTENO'; a member missing from either table
            ' is left out of the export.
            Consulta = "select * from COLEGIADOS, COLEGIADOS_DORTENO WHERE COLEGIADOS.CCOLEGIADO=COLEGIADOS_DORTENO.CCOLEGIADO AND COLEGIADOS.MUSAATPLUS = 'DORTENO'"
            ' conexion equal to "cnColegio" runs the query on syveZo.variables.cnColegio, and any
            ' other value uses syveZo.variables.cn; the chosen connection must already be open for
            ' ExecuteReader to succeed.
            If conexion = "cnColegio" Then
                CommandColegiados = New SqlClient.SqlCommand(Consulta, syveZo.variables.cnColegio)
            Else
                CommandColegiados = New SqlClient.SqlCommand(Consulta, syveZo.variables.cn)
            End If

            ' Loading into a DataTable reads every row before any line is written.
            tablacolegiados.Load(CommandColegiados.ExecuteReader())

            For Each drColegiado In tablacolegiados.Rows
                Linea = ""

                ' Every column below follows the same rule: a null or blank-after-trim value
                ' becomes exactly that column's width in spaces, and any other value is trimmed
                ' and passed to the padding helper with that width and a space filler, so each
                ' column keeps a fixed place in the line.
                If Mes <> "" Then
                    Linea = Linea & funcionesGenerales.PonerrellenocadDer(Trim(Mes), 6, " ")
                Else
                    Linea = Linea + Space(6)
                End If

                ' Empty-value widths in order are 6, 2, 10, 6, 75, 100, 5, 75, 100, 1, 1, 8, 8,
                ' 255, 1, 5, 15, 15 and 9, which adds up to 697 characters for a line whose
                ' columns are all empty.
                If Not IsDBNull(drColegiado.Item("COLE_COL")) Then
                    If Trim(drColegiado.Item("COLE_COL")) <> "" Then
                        Linea = Linea & funcionesGenerales.PonerrellenocadDer(Trim(drColegiado.Item("COLE_COL")), 2, " ")
                    Else
                        Linea = Linea + Space(2)
                    End If
                Else
                    Linea = Linea + Space(2)
                End If

                If Not IsDBNull(drColegiado.Item("DNI")) Then
                    If Trim(drColegiado.Item("DNI")) <> "" Then
                        Linea = Linea & funcionesGenerales.PonerrellenocadDer(Trim(drColegiado.Item("DNI")), 10, " ")
                    Else
                        Linea = Linea + Space(10)
                    End If
                Else
                    Linea = Linea + Space(10)
                End If

                If Not IsDBNull(drColegiado.Item("cColegiadoOficial")) Then
                    If Trim(drColegiado.Item("cColegiadoOficial")) <> "" Then
                        Linea = Linea & funcionesGenerales.PonerrellenocadDer(Trim(drColegiado.Item("cColegiadoOficial")), 6, " ")
                    Else
                        Linea = Linea + Space(6)
                    End If
                Else
                    Linea = Linea + Space(6)
                End If

                If Not IsDBNull(drColegiado.Item("NOMBRE")) Then
                    If Trim(drColegiado.Item("NOMBRE")) <> "" Then
                        Linea = Linea & funcionesGenerales.PonerrellenocadDer(Trim(drColegiado.Item("NOMBRE")), 75, " ")
                    Else
                        Linea = Linea + Space(75)
                    End If
                Else
                    Linea = Linea + Space(75)
                End If

                If Not IsDBNull(drColegiado.Item("Direccion")) Then
                    If Trim(drColegiado.Item("Direccion")) <> "" Then
                        Linea = Linea & funcionesGenerales.PonerrellenocadDer(Trim(drColegiado.Item("Direccion")), 100, " ")
                    Else
                        Linea = Linea + Space(100)
                    End If
                Else
                    Linea = Linea + Space(100)
                End If

                If Not IsDBNull(drColegiado.Item("CP")) Then
                    If Trim(drColegiado.Item("CP")) <> "" Then
                        Linea = Linea & funcionesGenerales.PonerrellenocadDer(Trim(drColegiado.Item("CP")), 5, " ")
                    Else
                        Linea = Linea + Space(5)
                    End If
                Else
                    Linea = Linea + Space(5)
                End If

                If Not IsDBNull(drColegiado.Item("Poblacion")) Then
                    If Trim(drColegiado.Item("Poblacion")) <> "" Then
                        Linea = Linea & funcionesGenerales.PonerrellenocadDer(Trim(drColegiado.Item("Poblacion")), 75, " ")
                    Else
                        Linea = Linea + Space(75)
                    End If
                Else
                    Linea = Linea + Space(75)
                End If

                If Not IsDBNull(drColegiado.Item("E-MAIL")) Then
                    If Trim(drColegiado.Item("E-MAIL")) <> "" Then
                        Linea = Linea & funcionesGenerales.PonerrellenocadDer(Trim(drColegiado.Item("E-MAIL")), 100, " ")
                    Else
                        Linea = Linea + Space(100)
                    End If
                Else
                    Linea = Linea + Space(100)
                End If

                If Not IsDBNull(drColegiado.Item("ZUR_TRAM")) Then
                    If Trim(drColegiado.Item("ZUR_TRAM")) <> "" Then
                        Linea = Linea & funcionesGenerales.PonerrellenocadDer(Trim(drColegiado.Item("ZUR_TRAM")), 1, " ")
                    Else
                        Linea = Linea + Space(1)
                    End If
                Else
                    Linea = Linea + Space(1)
                End If

                If Not IsDBNull(drColegiado.Item("ZUR_ALTA")) Then
                    If Trim(drColegiado.Item("ZUR_ALTA")) <> "" Then
                        Linea = Linea & funcionesGenerales.PonerrellenocadDer(Trim(drColegiado.Item("ZUR_ALTA")), 1, " ")
                    Else
                        Linea = Linea + Space(1)
                    End If
                Else
                    Linea = Linea + Space(1)
                End If

                If Not IsDBNull(drColegiado.Item("ZUR_DATA_ALTA")) Then
                    ' The date is taken by text position, so it depends on the value's string form
                    ' starting as day, month and four-digit year with one separator between them:
                    ' text of the form dd/mm/yyyy hh:mm:ss yields ddmmyyyy, eight characters.
                    ' Values that fail IsDate get eight spaces instead.
                    If IsDate(drColegiado.Item("ZUR_DATA_ALTA")) = True Then
                        Linea = Linea + Mid(drColegiado.Item("ZUR_DATA_ALTA"), 1, 2) + Mid(drColegiado.Item("ZUR_DATA_ALTA"), 4, 2) + Mid(drColegiado.Item("ZUR_DATA_ALTA"), 7, 4)
                    Else
                        Linea = Linea + Space(8)
                    End If
                Else
                    Linea = Linea + Space(8)
                End If

                If Not IsDBNull(drColegiado.Item("ZUR_DATA_BAJA")) Then
                    ' Same eight-character day-month-year layout as the previous date column; a
                    ' value that is null or not a date leaves eight spaces.
                    If IsDate(drColegiado.Item("ZUR_DATA_BAJA")) = True Then
                        Linea = Linea + Mid(drColegiado.Item("ZUR_DATA_BAJA"), 1, 2) + Mid(drColegiado.Item("ZUR_DATA_BAJA"), 4, 2) + Mid(drColegiado.Item("ZUR_DATA_BAJA"), 7, 4)
                    Else
                        Linea = Linea + Space(8)
                    End If
                Else
                    Linea = Linea + Space(8)
                End If

                If Not IsDBNull(drColegiado.Item("ZUR_MOTI_BAJA")) Then
                    If Trim(drColegiado.Item("ZUR_MOTI_BAJA")) <> "" Then
                        ' This is the widest column at 255 characters, so it largely sets how long
                        ' a line is when the value is long.
                        Linea = Linea & funcionesGenerales.PonerrellenocadDer(Trim(drColegiado.Item("ZUR_MOTI_BAJA")), 255, " ")
                    Else
                        Linea = Linea + Space(255)
                    End If
                Else
                    Linea = Linea + Space(255)
                End If

                If Not IsDBNull(drColegiado.Item("ZUR_MOROS")) Then
                    If Trim(drColegiado.Item("ZUR_MOROS")) <> "" Then
                        Linea = Linea & funcionesGenerales.PonerrellenocadDer(Trim(drColegiado.Item("ZUR_MOROS")), 1, " ")
                    Else
                        Linea = Linea + Space(1)
                    End If
                Else
                    Linea = Linea + Space(1)
                End If

                If Not IsDBNull(drColegiado.Item("ZUR_NUM_SIN")) Then
                    If Trim(drColegiado.Item("ZUR_NUM_SIN")) <> "" Then
                        Linea = Linea & funcionesGenerales.PonerrellenocadDer(Trim(drColegiado.Item("ZUR_NUM_SIN")), 5, " ")
                    Else
                        Linea = Linea + Space(5)
                    End If
                Else
                    Linea = Linea + Space(5)
                End If

                If Not IsDBNull(drColegiado.Item("ZUR_CER")) Then
                    If Trim(drColegiado.Item("ZUR_CER")) <> "" Then
                        Linea = Linea & funcionesGenerales.PonerrellenocadDer(Trim(drColegiado.Item("ZUR_CER")), 15, " ")
                    Else
                        Linea = Linea + Space(15)
                    End If
                Else
                    Linea = Linea + Space(15)
                End If

                If Not IsDBNull(drColegiado.Item("ZUR_POL")) Then
                    If Trim(drColegiado.Item("ZUR_POL")) <> "" Then
                        Linea = Linea & funcionesGenerales.PonerrellenocadDer(Trim(drColegiado.Item("ZUR_POL")), 15, " ")
                    Else
                        Linea = Linea + Space(15)
                    End If
                Else
                    Linea = Linea + Space(15)
                End If

                If Not IsDBNull(drColegiado.Item("ZUR_COB")) Then
                    If Trim(drColegiado.Item("ZUR_COB")) <> "" Then
                        Linea = Linea & funcionesGenerales.PonerrellenocadDer(Trim(drColegiado.Item("ZUR_COB")), 9, " ")
                    Else
                        Linea = Linea + Space(9)
                    End If
                Else
                    Linea = Linea + Space(9)
                End If

                ' One append per member row, so the file ends with one line per row returned by
                ' the query, in the order the reader returned them; no ORDER BY is given.
                funcionesGenerales.NuevLineaDC(sql + "Disco_Colegiados_" + Mes + ".txt", Linea, OpenMode.Append)
                ' The counter is raised only after the write call returns, so a row whose write
                ' throws is not counted.
                Colegiados = Colegiados + 1
            Next

            tablacolegiados = Nothing
            CommandColegiados = Nothing
        Catch ex As Exception
            ' Any failure, whether in creating the folder, deleting the old file, querying or
            ' writing, is reported through AlmacenarERROR with the exception message, and the
            ' method returns normally without rethrowing.
            funcionesGenerales.AlmacenarERROR("Incidencia-148-5", ex.Message, "fContratos - AcreditacionCFO", False)
        End Try
    End Sub
#End Region
End Class

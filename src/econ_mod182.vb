' Produces a yearly listing of amounts per member and per client for the four-digit year typed in
' finicio, either as an Excel sheet built from a template or as a fixed-width text file. Both
' routines follow the same path: sum COAATICC<year> per member code (joined with colegiados), add
' that member's sum from COAATICR<year>, then do the same for client codes (joined with clientes).
' Amounts are rounded to cents, added to a running total and counted only when positive. The text
' routine reads everything twice, first for the totals its two header lines need, then to write
' one detail line per positive amount. All queries run on the shared connection cn, which must
' already be open.
#Region "IMPORTS"
Imports System
Imports System.Data
Imports System.Data.SqlClient
#End Region

''' <summary>
''' The form keeps no fields of its own; both report routines work only on local variables, the
''' form's controls, the connection cn and the G_ globals, so neither depends on the other having
''' run first.
''' </summary>
Public Class econ_mod182

#Region "INICIALIZACION FORMULARIO"
    ''' <summary>
    ''' Activated fires every time the form regains focus, not only when it opens. The entity is
    ''' therefore reset on each activation; the year is set only while the field is empty, to the
    ''' one before the server date's year.
    ''' </summary>
    Private Sub econ_Contabilidad_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        cmbEmpresa.Text = "BELLAREX"
        If finicio.Text = "" Then
            finicio.Text = Year(G_FechaServidor_S) - 1
        End If
    End Sub
#End Region

#Region "IMPRIMIR LISTADO FORMATO XLS"
    ''' <summary>
    ''' Bound to cmdgenerar despite its name; it only hands off to the Excel routine.
    ''' </summary>
    Private Sub CmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdgenerar.Click
        imprimirlistado()
    End Sub
    ''' <summary>
    ''' Fills sheet "182" of a new workbook: header cells first, then one row per member and per
    ''' client starting at row 11, then a total row and a count row directly below the last positive
    ''' row.
    ''' </summary>
    Private Sub imprimirlistado()
        ' Exactly four digits are required because the text is spliced into table names and into
        ' the date bounds of every query below; input such as "24" or "2a24" stops here, before
        ' Excel is started or any query runs.
        If Not System.Text.RegularExpressions.Regex.IsMatch(finicio.Text, "^[0-9]{4}$") Then
            MsgBox("Año no válido")
            Exit Sub
        End If
        ' The wait cursor is restored on both the success path and in the Catch block.
        Me.Cursor = Cursors.WaitCursor

        ' copiamos la plantilla del libro de excel
        Dim PathArchivo As String
        ' Set before the Try so the Catch block can put the path in its message.
        PathArchivo = CopiaPlantilla(G_PathReportsNET & "informacion_182.xls", "xls")
        Try
            Dim tablalectura As New DataTable
            Dim tablalectura1 As New DataTable
            ' contadorlinea is the row offset (sheet row = contadorlinea + 10), contador counts
            ' positive amounts, sumatotal accumulates every amount, and importe1 holds the
            ' COAATICR part for the current code.
            Dim contadorlinea As Integer = 0
            Dim contador As Integer = 0
            Dim importe As Double = 0
            Dim sumatotal As Double = 0
            Dim importe1 As Double = 0
            '--- abrimos el documento y la libreria de excel
            Dim oExcel As Object
            Dim oBooks As Object
            ' Excel is late-bound through CreateObject, so every member call below is resolved at
            ' run time and a misspelt member only fails when it is reached.
            oExcel = CreateObject("Excel.Application")
            ' Workbooks.Add with a file path starts a new workbook based on that file, so the
            ' copied template itself is not written to.
            oBooks = oExcel.Workbooks.add(PathArchivo)
            Dim htrabajo As Object
            ' The template must contain a sheet named "182"; if it does not, the exception is
            ' caught below and reported as a file that cannot be opened.
            htrabajo = oExcel.Worksheets("182")
            ' Excel stays hidden while the cells are filled and is shown only once the sheet is
            ' complete.
            oExcel.Visible = False

            htrabajo.Cells(4, 2) = cmbEmpresa.Text
            '' AÑO
            htrabajo.Cells(5, 2) = finicio.Text
            Dim SQL As String
            Dim myCommand As SqlCommand
            Dim SqlUReglon As String
            Dim myCommand2 As SqlCommand
            ' First source: one row per member with a nonzero sum from the first to the last day
            ' of the year, ordered by internal code; rows with code 0 and zero amounts are
            ' excluded in SQL.
            SQL = " SELECT  CODCOLEGIADO, SUM(IMPORTE) AS IMPORTE,  ccolegiadooficial FROM COAATICC" & finicio.Text & ",colegiados Where codcolegiado=ccolegiado and CODCOLEGIADO<>0 AND  fecha>='01/01/" & finicio.Text & "' AND fecha<='31/12/" & finicio.Text & "' and importe<>0 GROUP BY CODCOLEGIADO,ccolegiadooficial ORDER BY codcolegiado"
            myCommand = New SqlCommand(SQL, cn)
            tablalectura = New DataTable
            ' ExecuteReader needs cn open; Load consumes the whole reader, so the next command can
            ' use the same connection.
            tablalectura.Load(myCommand.ExecuteReader)
            tablalectura.TableName = "TABLALECTURA"
            ' Starting at 1 puts the first data row at sheet row 11.
            contadorlinea = 1
            If tablalectura.Rows.Count > 0 Then
                Dim Fila1 As DataRow
                For Each Fila1 In tablalectura.Rows
                    importe1 = 0
                    ' A zero code would skip the lookups and the COAATICR query, leaving importe1
                    ' at 0 so only the COAATICC sum is used.
                    If Fila1.Item("codcolegiado") <> 0 Then
                        ' Each column is fetched with its own single-value query: 1 and 6 the
                        ' official code, 2 the name, 3 dni, 5 CP; column 4 gets the amount further
                        ' down.
                        htrabajo.Cells(contadorlinea + 10, 1) = LanzarSQL_String("Select CCOLEGIADOOFICIAL from colegiados where ccolegiado=" & Fila1.Item("codcolegiado"), "cn")
                        htrabajo.Cells(contadorlinea + 10, 3) = LanzarSQL_String("Select dni from colegiados where ccolegiado=" & Fila1.Item("codcolegiado"), "cn")
                        htrabajo.Cells(contadorlinea + 10, 2) = LanzarSQL_String("select nombre from colegiados where ccolegiado='" & Fila1.Item("codcolegiado") & "'", "cn")
                        htrabajo.Cells(contadorlinea + 10, 5) = LanzarSQL_String("select CP from colegiados where ccolegiado='" & Fila1.Item("codcolegiado") & "'", "cn")
                        htrabajo.Cells(contadorlinea + 10, 6) = LanzarSQL_String("Select CCOLEGIADOOFICIAL from colegiados where ccolegiado=" & Fila1.Item("codcolegiado"), "cn")

                        ' Adds this member's sum for the same year from COAATICR<year>; the
                        ' grouping by one code yields at most one row.
                        SqlUReglon = "SELECT  CODCOLEGIADO, SUM(IMPORTE) AS IMPORTE " & _
                                     "FROM COAATICR" & finicio.Text & " " & _
                                     "Where CODCOLEGIADO=" & Fila1.Item("codcolegiado") & " AND  " & _
                                     "fecha>='01/01/" & finicio.Text & "' AND " & _
                                     "fecha<='31/12/" & finicio.Text & "' and importe<>0 " & _
                                     "GROUP BY CODCOLEGIADO ORDER BY CODCOLEGIADO"
                        myCommand2 = New SqlCommand(SqlUReglon, cn)
                        tablalectura1 = New DataTable
                        tablalectura1.Load(myCommand2.ExecuteReader)
                        tablalectura1.TableName = "TABLALECTURA"
                        If tablalectura1.Rows.Count > 0 Then
                            Dim Fila11 As DataRow
                            ' Keeps the last row's sum, which with at most one row is simply that
                            ' row's value; with no rows importe1 stays 0.
                            For Each Fila11 In tablalectura1.Rows
                                importe1 = Fila11.Item("importe")
                            Next
                        End If
                    End If
                    tablalectura1 = Nothing
                    myCommand2 = Nothing
                    ' Example: a COAATICC sum of 120.50 plus a COAATICR sum of 30.25 gives 150.75;
                    ' ToEven sends a tie on the third decimal to the even cent.
                    importe = Fila1.Item("importe") + importe1
                    importe = Math.Round(importe, 2, MidpointRounding.ToEven)
                    sumatotal = sumatotal + importe
                    ' The total is re-rounded after every addition so it stays at two decimals
                    ' instead of piling up floating-point residue over many rows.
                    sumatotal = Math.Round(sumatotal, 2, MidpointRounding.ToEven)
                    ' The amount is always written, but the row only advances when it is positive;
                    ' a zero or negative row is overwritten by the next code or by the summary
                    ' rows, while its amount still enters sumatotal.
                    htrabajo.Cells(contadorlinea + 10, 4) = importe
                    If importe > 0 Then
                        contador = contador + 1
                        contadorlinea = contadorlinea + 1
                    End If
                Next Fila1
            End If
            tablalectura = Nothing
            myCommand = Nothing

            ' Second source: clients, grouped only by fvccliente; contadorlinea is not reset, so
            ' client rows continue directly under the member rows.
            SQL = " SELECT  fvccliente, SUM(IMPORTE) AS IMPORTE FROM COAATICC" & finicio.Text & ",clientes Where fvccliente=ccliente and fvccliente<>0 AND  fecha>='01/01/" & finicio.Text & "' AND fecha<='31/12/" & finicio.Text & "' and importe<>0 GROUP BY fvccliente ORDER BY fvccliente"
            myCommand = New SqlCommand(SQL, cn)
            tablalectura = New DataTable
            tablalectura.Load(myCommand.ExecuteReader)
            tablalectura.TableName = "TABLALECTURA"
            If tablalectura.Rows.Count > 0 Then
                Dim Fila1 As DataRow
                For Each Fila1 In tablalectura.Rows
                    importe1 = 0
                    If Fila1.Item("fvccliente") <> 0 Then
                        ' Column 1 comes from clientes, while column 6 is the client code taken
                        ' straight from the query row.
                        htrabajo.Cells(contadorlinea + 10, 1) = LanzarSQL_String("Select CCLIENTE from clientes where ccliente=" & Fila1.Item("fvccliente"), "cn")
                        htrabajo.Cells(contadorlinea + 10, 3) = LanzarSQL_String("Select dni from clientes where ccliente=" & Fila1.Item("FVCCliente"), "cn")
                        htrabajo.Cells(contadorlinea + 10, 2) = LanzarSQL_String("Select nombre from clientes where ccliente=" & Fila1.Item("FVCCliente"), "cn")
                        htrabajo.Cells(contadorlinea + 10, 5) = LanzarSQL_String("select CP from clientes where ccliente='" & Fila1.Item("FVCCliente") & "'", "cn")
                        htrabajo.Cells(contadorlinea + 10, 6) = Fila1.Item("fvccliente")

                        ' Same COAATICR addition as for members, keyed on fvccliente.
                        SqlUReglon = "SELECT  fvccliente, SUM(IMPORTE) AS IMPORTE " & _
                                      "FROM COAATICR" & finicio.Text & " " & _
                                      "Where fvccliente=" & Fila1.Item("fvccliente") & " AND  " & _
                                      "fecha>='01/01/" & finicio.Text & "' AND " & _
                                      "fecha<='31/12/" & finicio.Text & "' and importe<>0 " & _
                                      "GROUP BY fvccliente ORDER BY fvccliente"
                        myCommand2 = New SqlCommand(SqlUReglon, cn)
                        tablalectura1 = New DataTable
                        tablalectura1.Load(myCommand2.ExecuteReader)
                        tablalectura1.TableName = "TABLALECTURA"
                        If tablalectura1.Rows.Count > 0 Then
                            Dim Fila11 As DataRow
                            For Each Fila11 In tablalectura1.Rows
                                importe1 = Fila11.Item("importe")
                            Next
                        End If
                    End If
                    tablalectura1 = Nothing
                    myCommand2 = Nothing
                    importe = Fila1.Item("importe") + importe1
                    importe = Math.Round(importe, 2, MidpointRounding.ToEven)
                    sumatotal = sumatotal + importe
                    sumatotal = Math.Round(sumatotal, 2, MidpointRounding.ToEven)
                    htrabajo.Cells(contadorlinea + 10, 4) = importe
                    If importe > 0 Then
                        contador = contador + 1
                        contadorlinea = contadorlinea + 1
                    End If
                Next Fila1
            End If
            tablalectura = Nothing
            myCommand = Nothing

            ' Row contadorlinea + 10 is the first row after the last positive one; it holds the
            ' total, and the next row holds the count.
            htrabajo.Cells(contadorlinea + 10, 4).Font.Bold = True
            htrabajo.Cells(contadorlinea + 11, 4).Font.Bold = True
            htrabajo.Cells(contadorlinea + 10, 2).Font.Bold = True
            htrabajo.Cells(contadorlinea + 11, 3).Font.Bold = True
            htrabajo.Cells(contadorlinea + 11, 2).Font.Bold = True

            ' Example: three positive rows leave contadorlinea at 4, so the total lands in row 14
            ' and the count in row 15.
            htrabajo.Cells(contadorlinea + 10, 4) = sumatotal
            htrabajo.Cells(contadorlinea + 11, 3) = contador

            htrabajo.Cells(contadorlinea + 10, 2) = "IMPORTE TOTAL"
            htrabajo.Cells(contadorlinea + 11, 2) = "NÚMERO REGISTROS"

            htrabajo.PageSetup.LeftFooter = "Fecha: &D &B&I"
            htrabajo.PageSetup.RightFooter = "Página: &P de &N"

            ' The workbook is shown to the user and is not saved here; saving is left to whoever
            ' views it.
            oExcel.Visible = True
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' The path and the exception text are joined without a separator.
            MsgBox("No puede abrirse el fichero: " & PathArchivo & ex.Message)
            ' The log entry names CmdImprimir_Click as its source.
            AlmacenarERROR("Incidencia-cc1", ex.Message, "econ_mod182 - CmdImprimir_Click", False)
        End Try

    End Sub
#End Region

#Region "IMPRIMIR LISTADO FORMATO TXT AEAT"
    ''' <summary>
    ''' Starts the text-file export.
    ''' </summary>
    Private Sub CmdListadoTXT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdListadoTXT.Click
        imprimirlistadoTXT()
    End Sub
    ''' <summary>
    ''' Writes G_HistoricosDiscos &amp; "modelo182.txt": a header line starting "0", one starting
    ''' "1", then one line per positive amount starting "2", and opens the result when done.
    ''' </summary>
    Private Sub imprimirlistadoTXT()
        ' Same four-digit check as the Excel routine, for the same reason: the year becomes part
        ' of table names and date bounds.
        If Not System.Text.RegularExpressions.Regex.IsMatch(finicio.Text, "^[0-9]{4}$") Then
            MsgBox("Año no válido")
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim tablalectura As New DataTable
            Dim tablalectura1 As New DataTable
            Dim contadorlinea As Integer = 0
            Dim contador As Integer = 0
            Dim importe As Double = 0
            Dim sumatotal As Double = 0
            Dim importe1 As Double = 0
            Dim contadorcolegiados As Integer
            Dim contadorclientes As Integer
            Dim numeroregistros As Integer
            Dim myCommand As SqlCommand
            Dim myCommand2 As SqlCommand
            Dim SQL As String
            Dim SqlUReglon As String

            Dim tiporegistro01 As String
            Dim modelo As String
            Dim ejercicio As String
            Dim cif As String
            Dim dnipresentador As String
            Dim dnirepresentante As String
            Dim nombredeclarante As String
            Dim dnideclarante As String
            Dim F_clave As String
            Dim numero As String
            Dim namepresentador As String
            Dim f_titular As String
            Dim apellidos1retencion As String
            Dim nombre40declarante As String
            Dim c_valornum As String
            Dim d_cifsoci As String
            Dim provincia2declarante As String
            Dim addemail As String
            Dim numeroregistrosbaja As String
            Dim numeroimportebaja As Integer
            Dim namefichero As String
            Dim cestado As String
            Dim reserva9end As String

            ' Detail lines start with tiporegistro01 ("2"); the two header lines are built with
            ' their own leading "0" and "1" literals.
            tiporegistro01 = "2"
            modelo = "182"
            ejercicio = finicio.Text
            cif = "  ALAMEDA             00099  6   99001VILLAMAR    "
            dnipresentador = ""
            dnirepresentante = "         "
            nombredeclarante = ""
            dnideclarante = ""
            F_clave = "I"
            numero = "00000"
            namepresentador = ""
            f_titular = ""
            apellidos1retencion = ""
            nombre40declarante = ""
            c_valornum = ""
            d_cifsoci = ""
            provincia2declarante = ""
            addemail = ""
            contadorcolegiados = 0
            numeroregistros = 0
            contadorclientes = 0
            numeroregistrosbaja = ""
            numeroimportebaja = 0
            namefichero = ""
            cestado = "F"
            ' Appended unchanged to the end of every detail line.
            reserva9end = " 0000                     0                                                                    0000                                              "

            ' Only for this province do the header fields get fixed values passed through
            ' PonerrellenocadDer with widths 104, 40, 13 and 90; for any other province they stay
            ' empty, so both header lines come out shorter.
            If UCase(G_ProvinciaColegio) = "NAVARRA" Then
                f_titular = "900000000"
                apellidos1retencion = funcionesGenerales.PonerrellenocadDer("APELLIDOS Y NOMBRE", 104, " ")
                nombre40declarante = funcionesGenerales.PonerrellenocadDer("APELLIDOS Y NOMBRE", 40, " ")
                provincia2declarante = funcionesGenerales.PonerrellenocadDer(provincia2declarante, 13, " ")
                addemail = funcionesGenerales.PonerrellenocadDer(addemail, 90, " ")
                c_valornum = "0000000000182  "
                d_cifsoci = "0000000000000"
            End If

            ' First pass over members: computes amounts only, to get the count and total for the
            ' headers; nothing is written yet.
            SQL = " SELECT  CODCOLEGIADO, SUM(IMPORTE) AS IMPORTE, ccolegiadooficial FROM COAATICC" & finicio.Text & ",colegiados Where  codcolegiado=ccolegiado and CODCOLEGIADO<>0 AND  fecha>='01/01/" & finicio.Text & "' AND fecha<='31/12/" & finicio.Text & "' and importe<>0 GROUP BY CODCOLEGIADO,ccolegiadooficial ORDER BY ccolegiadooficial"
            myCommand = New SqlCommand(SQL, cn)
            tablalectura = New DataTable
            tablalectura.Load(myCommand.ExecuteReader)
            tablalectura.TableName = "TABLALECTURA"
            If tablalectura.Rows.Count > 0 Then
                Dim Fila1 As DataRow
                For Each Fila1 In tablalectura.Rows
                    importe1 = 0
                    If Fila1.Item("codcolegiado") <> 0 Then
                        'importes
                        SqlUReglon = "SELECT  CODCOLEGIADO, SUM(IMPORTE) AS IMPORTE " & _
                                         "FROM COAATICR" & finicio.Text & " " & _
                                         "Where CODCOLEGIADO=" & Fila1.Item("codcolegiado") & " AND  " & _
                                         "fecha>='01/01/" & finicio.Text & "' AND " & _
                                         "fecha<='31/12/" & finicio.Text & "' and importe<>0 " & _
                                         "GROUP BY CODCOLEGIADO ORDER BY CODCOLEGIADO"
                        myCommand2 = New SqlCommand(SqlUReglon, cn)
                        tablalectura1 = New DataTable
                        tablalectura1.Load(myCommand2.ExecuteReader)
                        tablalectura1.TableName = "TABLALECTURA"
                        If tablalectura1.Rows.Count > 0 Then
                            Dim Fila11 As DataRow
                            For Each Fila11 In tablalectura1.Rows
                                importe1 = Fila11.Item("importe")
                            Next
                        End If
                    End If
                    tablalectura1 = Nothing
                    myCommand2 = Nothing
                    importe = Fila1.Item("importe") + importe1
                    importe = Math.Round(importe, 2, MidpointRounding.ToEven)
                    sumatotal = sumatotal + importe
                    sumatotal = Math.Round(sumatotal, 2, MidpointRounding.ToEven)
                    ' contador counts only positive amounts, the same condition the detail lines
                    ' use below, so the header count matches the number of detail lines as long as
                    ' the data does not change between the two passes.
                    If importe > 0 Then
                        contador = contador + 1
                    End If
                Next Fila1
            End If
            tablalectura = Nothing
            myCommand = Nothing

            ' First pass over clients, adding to the same contador and sumatotal as the member
            ' pass.
            SQL = " SELECT  fvccliente, SUM(IMPORTE) AS IMPORTE FROM COAATICC" & finicio.Text & ",clientes Where fvccliente=ccliente and fvccliente<>0 AND  fecha>='01/01/" & finicio.Text & "' AND fecha<='31/12/" & finicio.Text & "' and importe<>0 GROUP BY fvccliente ORDER BY fvccliente"
            myCommand = New SqlCommand(SQL, cn)
            tablalectura = New DataTable
            tablalectura.Load(myCommand.ExecuteReader)
            tablalectura.TableName = "TABLALECTURA"
            If tablalectura.Rows.Count > 0 Then
                Dim Fila1 As DataRow
                numeroregistros = tablalectura.Rows.Count
                For Each Fila1 In tablalectura.Rows
                    importe1 = 0
                    If Fila1.Item("fvccliente") <> 0 Then
                        'importes
                        SqlUReglon = "SELECT  fvccliente, SUM(IMPORTE) AS IMPORTE " & _
                                     "FROM COAATICR" & finicio.Text & " " & _
                                     "Where fvccliente=" & Fila1.Item("fvccliente") & " AND  " & _
                                     "fecha>='01/01/" & finicio.Text & "' AND " & _
                                     "fecha<='31/12/" & finicio.Text & "' and importe<>0 " & _
                                     "GROUP BY fvccliente ORDER BY fvccliente"
                        myCommand2 = New SqlCommand(SqlUReglon, cn)
                        tablalectura1 = New DataTable
                        tablalectura1.Load(myCommand2.ExecuteReader)
                        tablalectura1.TableName = "TABLALECTURA"
                        If tablalectura1.Rows.Count > 0 Then
                            Dim Fila11 As DataRow
                            For Each Fila11 In tablalectura1.Rows
                                importe1 = Fila11.Item("importe")
                            Next
                        End If
                    End If
                    tablalectura1 = Nothing
                    myCommand2 = Nothing
                    importe = Fila1.Item("importe") + importe1
                    importe = Math.Round(importe, 2, MidpointRounding.ToEven)
                    sumatotal = sumatotal + importe
                    sumatotal = Math.Round(sumatotal, 2, MidpointRounding.ToEven)

                    If importe > 0 Then
                        contador = contador + 1
                    End If
                Next Fila1
            End If
            tablalectura = Nothing
            myCommand = Nothing

            ' contador is converted implicitly to a string, and the total in euros becomes an
            ' Integer in cents; example: 1234.56 becomes 123456. Converting Double to Integer
            ' rounds to the nearest whole number, and a total above the Integer range throws,
            ' which the Catch block handles.
            numeroregistrosbaja = contador
            numeroimportebaja = sumatotal * 100
            namefichero = numeroimportebaja
            namefichero = funcionesGenerales.PonerrellenocadIzq(namefichero, 15, "0")

            ' Output mode creates or overwrites the file, so each run replaces the previous
            ' export; file number 10 stays open until FileClose.
            FileOpen(10, G_HistoricosDiscos & "modelo182.txt", OpenMode.Output)
            ' Header "0": year, G_CIFColegio, the first 40 characters of the college name, the
            ' fixed block in cif, the first two characters of G_CPColegio, the count with width 9
            ' and fill "0", then the province-dependent fields.
            PrintLine(10, "0" & modelo & finicio.Text & G_CIFColegio & Mid(G_NombreColegio, 1, 40) & cif & Mid(G_CPColegio, 1, 2) & "00001" & funcionesGenerales.PonerrellenocadIzq(numeroregistrosbaja, 9, "0") & "T" & f_titular & apellidos1retencion & provincia2declarante)
            ' Header "1" carries the same count plus the total in cents (width 15, fill "0"), then
            ' "6" and addemail.
            PrintLine(10, "1" & modelo & finicio.Text & G_CIFColegio & Mid(G_NombreColegio, 1, 40) & "T" & f_titular & nombre40declarante & c_valornum & d_cifsoci & funcionesGenerales.PonerrellenocadIzq(numeroregistrosbaja, 9, "0") & namefichero & "6" & addemail)

            ' Second pass over members, now also reading sociedad; the filters and ordering match
            ' the first pass, so the positive rows are the same as long as the data is unchanged.
            SQL = "SELECT  CODCOLEGIADO, SUM(IMPORTE) AS IMPORTE, ccolegiadooficial,sociedad FROM COAATICC" & finicio.Text & ",colegiados Where codcolegiado=ccolegiado and CODCOLEGIADO<>0 AND  fecha>='01/01/" & finicio.Text & "' AND fecha<='31/12/" & finicio.Text & "' and importe<>0 GROUP BY CODCOLEGIADO,ccolegiadooficial,sociedad ORDER BY ccolegiadooficial"
            myCommand = New SqlCommand(SQL, cn)
            tablalectura = New DataTable
            tablalectura.Load(myCommand.ExecuteReader)
            tablalectura.TableName = "TABLALECTURA"
            If tablalectura.Rows.Count > 0 Then
                Dim Fila1 As DataRow
                For Each Fila1 In tablalectura.Rows
                    importe1 = 0
                    If Fila1.Item("codcolegiado") <> 0 Then
                        ' dni (width 9, fill "0"), name (width 40) and the first two characters of
                        ' the CP (width 5, fill "0") are fetched per member with separate
                        ' single-value queries.
                        dnipresentador = funcionesGenerales.PonerrellenocadIzq(LanzarSQL_String("Select dni from colegiados where ccolegiado=" & Fila1.Item("codcolegiado"), "cn"), 9, "0")
                        nombredeclarante = funcionesGenerales.PonerrellenocadDer(LanzarSQL_String("select nombre from colegiados where ccolegiado='" & Fila1.Item("codcolegiado") & "'", "cn"), 40, " ")
                        dnideclarante = Mid(funcionesGenerales.PonerrellenocadIzq(LanzarSQL_String("select CP from colegiados where ccolegiado='" & Fila1.Item("codcolegiado") & "'", "cn"), 5, "0"), 1, 2)
                        'importes
                        SqlUReglon = "SELECT  CODCOLEGIADO, SUM(IMPORTE) AS IMPORTE " & _
                                         "FROM COAATICR" & finicio.Text & " " & _
                                         "Where CODCOLEGIADO=" & Fila1.Item("codcolegiado") & " AND  " & _
                                         "fecha>='01/01/" & finicio.Text & "' AND " & _
                                         "fecha<='31/12/" & finicio.Text & "' and importe<>0 " & _
                                         "GROUP BY CODCOLEGIADO ORDER BY CODCOLEGIADO"
                        myCommand2 = New SqlCommand(SqlUReglon, cn)
                        tablalectura1 = New DataTable
                        tablalectura1.Load(myCommand2.ExecuteReader)
                        tablalectura1.TableName = "TABLALECTURA"
                        If tablalectura1.Rows.Count > 0 Then
                            Dim Fila11 As DataRow
                            For Each Fila11 In tablalectura1.Rows
                                importe1 = Fila11.Item("importe")
                            Next
                        End If
                    End If
                    tablalectura1 = Nothing
                    myCommand2 = Nothing
                    cestado = "F"
                    ' A true sociedad marks the member "J"; otherwise "F" is kept from the line
                    ' above, so each row starts from "F" rather than from the previous member's
                    ' value.
                    If Fila1.Item("sociedad") Then
                        cestado = "J"
                    End If
                    ' The type letter is sent to PonerrellenocadIzq with width 8 and fill "0", so
                    ' the field width stays the same for "F" and "J".
                    cestado = funcionesGenerales.PonerrellenocadIzq(cestado, 8, "0")

                    importe = Fila1.Item("importe") + importe1
                    importe = Math.Round(importe, 2, MidpointRounding.ToEven)
                    ' Per-row amount in cents; example: 150.75 becomes 15075, then is sent with
                    ' width 13 and fill "0" for the amount field.
                    numeroimportebaja = importe * 100
                    namefichero = numeroimportebaja
                    namefichero = funcionesGenerales.PonerrellenocadIzq(namefichero, 13, "0")

                    ' Zero and negative amounts produce no line, matching what the first pass
                    ' counted for the header.
                    If numeroimportebaja > 0 Then
                        PrintLine(10, tiporegistro01 & modelo & finicio.Text & G_CIFColegio & dnipresentador & dnirepresentante & _
                        nombredeclarante & dnideclarante & F_clave & numero & namefichero & " " & _
                        cestado & reserva9end)
                    End If
                Next Fila1
            End If
            tablalectura = Nothing
            myCommand = Nothing

            ' Second pass over clients with the same query as the first client pass; details are
            ' looked up in clientes instead of colegiados.
            SQL = " SELECT  fvccliente, SUM(IMPORTE) AS IMPORTE FROM COAATICC" & finicio.Text & ",clientes Where fvccliente=ccliente and fvccliente<>0 AND  fecha>='01/01/" & finicio.Text & "' AND fecha<='31/12/" & finicio.Text & "' and importe<>0 GROUP BY fvccliente ORDER BY fvccliente"
            myCommand = New SqlCommand(SQL, cn)
            tablalectura = New DataTable
            tablalectura.Load(myCommand.ExecuteReader)
            tablalectura.TableName = "TABLALECTURA"
            If tablalectura.Rows.Count > 0 Then
                Dim Fila1 As DataRow
                For Each Fila1 In tablalectura.Rows
                    importe1 = 0
                    If Fila1.Item("fvccliente") <> 0 Then
                        ' These three fields are reassigned for every client with a nonzero code,
                        ' replacing the last member's values.
                        dnipresentador = funcionesGenerales.PonerrellenocadIzq(LanzarSQL_String("Select dni from clientes where ccliente=" & Fila1.Item("FVCCliente"), "cn"), 9, "0")
                        nombredeclarante = funcionesGenerales.PonerrellenocadDer(LanzarSQL_String("Select nombre from clientes where ccliente=" & Fila1.Item("FVCCliente"), "cn"), 40, " ")
                        dnideclarante = Mid(funcionesGenerales.PonerrellenocadIzq(LanzarSQL_String("select CP from clientes where ccliente='" & Fila1.Item("FVCCliente") & "'", "cn"), 5, "0"), 1, 2)

                        SqlUReglon = "SELECT  fvccliente, SUM(IMPORTE) AS IMPORTE " & _
                                      "FROM COAATICR" & finicio.Text & " " & _
                                      "Where fvccliente=" & Fila1.Item("fvccliente") & " AND  " & _
                                      "fecha>='01/01/" & finicio.Text & "' AND " & _
                                      "fecha<='31/12/" & finicio.Text & "' and importe<>0 " & _
                                      "GROUP BY fvccliente ORDER BY fvccliente"
                        myCommand2 = New SqlCommand(SqlUReglon, cn)
                        tablalectura1 = New DataTable
                        tablalectura1.Load(myCommand2.ExecuteReader)
                        tablalectura1.TableName = "TABLALECTURA"
                        If tablalectura1.Rows.Count > 0 Then
                            Dim Fila11 As DataRow
                            For Each Fila11 In tablalectura1.Rows
                                importe1 = Fila11.Item("importe")
                            Next
                        End If
                    End If
                    tablalectura1 = Nothing
                    myCommand2 = Nothing
                    ' A client has no sociedad column, so it gets the type a member without
                    ' one gets, "F", not the type of the last member written above.
                    cestado = funcionesGenerales.PonerrellenocadIzq("F", 8, "0")
                    importe = Fila1.Item("importe") + importe1
                    importe = Math.Round(importe, 2, MidpointRounding.ToEven)
                    numeroimportebaja = importe * 100
                    namefichero = numeroimportebaja
                    namefichero = funcionesGenerales.PonerrellenocadIzq(namefichero, 13, "0")
                    If numeroimportebaja > 0 Then
                        PrintLine(10, tiporegistro01 & modelo & finicio.Text & G_CIFColegio & dnipresentador & dnirepresentante & _
                        nombredeclarante & dnideclarante & F_clave & numero & namefichero & " " & _
                        cestado & reserva9end)
                    End If
                Next Fila1
            End If
            tablalectura = Nothing
            myCommand = Nothing
            ' The file is closed before Process.Start so its contents are flushed before the
            ' associated program opens it.
            FileClose(10)
            System.Diagnostics.Process.Start(G_HistoricosDiscos & "modelo182.txt")
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' Closes file 10 so a failure after FileOpen does not leave it held open for the next
            ' run.
            FileClose(10)
            Me.Cursor = Cursors.Default
            MsgBox("No puede abrirse el fichero: ")
            ' Logs under the same tag and source text as the Excel routine, so entries from the
            ' two exports share the name CmdImprimir_Click.
            AlmacenarERROR("Incidencia-cc1", ex.Message, "econ_mod182 - CmdImprimir_Click", False)
        End Try
    End Sub
#End Region

End Class

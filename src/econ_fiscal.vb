' Builds a fiscal listing in an Excel workbook for a date range picked on a month calendar. The
' calendar fills two text boxes, which start out holding the server date the first time the form
' is activated. The generate button reads those boxes as dd/MM/yyyy dates. imprimirlistado gathers
' invoice headers from a set of per-year tables for members with CCONFISCAL=1 and writes one sheet
' row per header. It then reads that invoice's detail lines from the table named in its LINEA
' column to fill the base, VAT and concept cells, keeping Excel hidden while it writes and showing
' it at the end without saving.
Imports System.Data.SqlClient
Public Class econ_fiscal
    ''' <summary>
    ''' Copies the calendar selection into the start and end boxes, capping the selection at 31
    ''' days; a single-day pick puts the same date in both boxes.
    ''' </summary>
    Private Sub MonthCalendar1_DateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateChanged
        MonthCalendar1.MaxSelectionCount = 31
        If MonthCalendar1.SelectionRange.Start = MonthCalendar1.SelectionRange.End Then
            ' The Date is turned into text by implicit conversion, which uses the current culture,
            ' while imprimirlistado parses it back strictly as dd/MM/yyyy, so the two must agree.
            finicio.Text = MonthCalendar1.SelectionStart
            ffin.Text = MonthCalendar1.SelectionRange.End
        Else
            finicio.Text = MonthCalendar1.SelectionStart
            ffin.Text = MonthCalendar1.SelectionRange.End
        End If
    End Sub

    ''' <summary>
    ''' Set by the first Activated event and never cleared, so it stays True for the life of this
    ''' form instance.
    ''' </summary>
    Private fechasIniciadas As Boolean = False

    Private Sub econ_Contabilidad_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Activated fires each time the form regains focus, so both boxes are set only the first
        ' time and any range picked later is kept.
        If Not fechasIniciadas Then
            finicio.Text = G_FechaServidor_S
            ffin.Text = G_FechaServidor_S
            fechasIniciadas = True
        End If

    End Sub

    ''' <summary>
    ''' The generate button does all its work in imprimirlistado.
    ''' </summary>
    Private Sub CmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdgenerar.Click
        imprimirlistado()

    End Sub
    Private Sub imprimirlistado()
        Me.Cursor = Cursors.WaitCursor


        ' Declared as Object so Excel is driven through late binding, with no compile-time
        ' reference to its library.
        Dim app As Object
        Dim wb As Object
        Dim ws As Object
        Dim plantilla As String
        Dim strSQL As String
        Dim SQLT As String
        Dim datoauxiliar As Object
        Dim fecha_inicio As Date
        Dim fecha_fin As Date
        Dim importe2 As Double
        Dim fila As Integer


        ' The template is copied first, and the new workbook is based on that copy, so the report
        ' file itself is not written to.
        plantilla = CopiaPlantilla(G_PathReportsNET + "fiscal.xls", "xls")


        Try
            Dim dt As New DataTable
            Dim dt2 As New DataTable


            app = CreateObject("Excel.Application")

            wb = app.Workbooks.add(plantilla)


            ' Worksheets is read from the application, so it resolves against the workbook just
            ' added, which is the active one.
            ws = app.Worksheets("DOCUMENTOS")
            app.Visible = False
            ' ParseExact throws if either box does not hold exactly dd/MM/yyyy; that lands in the
            ' Catch below, which shows the same could-not-open message.
            fecha_inicio = DateTime.ParseExact(finicio.Text, "dd/MM/yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            fecha_fin = DateTime.ParseExact(ffin.Text, "dd/MM/yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            'CONSULTAS
            strSQL = ""
            ' A range that crosses the end of a year reads each year's tables.
            For anio As Integer = Year(fecha_inicio) To Math.Max(Year(fecha_inicio), Year(fecha_fin))
                ' Each pass appends 18 SELECTs, one per source table for that year, each tagged
                ' with a fixed DECLARADO and COLUMNAPF and with LINEA set to its own table name. A
                ' range from December of one year to January of the next runs the loop twice. If
                ' the end year is earlier than the start year, Math.Max still gives one pass.
                ' UNION also drops rows that are identical across tables.
                strSQL = strSQL & If(strSQL = "", "", " UNION ") & "SELECT  DISTINCT NUMFACT,CODCOLEGIADO, CCONFISCAL, FECHA,NUMFACTCOMPLETO,'Q0375006D' AS DECLARADO, '9' AS COLUMNAPF, 'FACTVARIOSCUOTA" & anio & "' AS LINEA FROM FACTVARIOSCUOTA" & anio & ",COLEGIADOS WHERE CODCOLEGIADO=CCOLEGIADO AND CCONFISCAL=1 AND FECHA>=@fecha_inicio AND FECHA<=@fecha_fin and CODCOLEGIADO<>0 " & _
                    " UNION SELECT  DISTINCT NUMFACT,CODCOLEGIADO, CCONFISCAL, FECHA,NUMFACTCOMPLETO,'Q0375006D' AS DECLARADO, '9' AS COLUMNAPF, 'FACTVARIOSCUOTAABONOS" & anio & "' AS LINEA FROM FACTVARIOSCUOTAABONOS" & anio & ",COLEGIADOS WHERE CODCOLEGIADO=CCOLEGIADO AND CCONFISCAL=1 AND FECHA>=@fecha_inicio AND FECHA<=@fecha_fin and CODCOLEGIADO<>0 " & _
                    " UNION SELECT  DISTINCT NUMFACT,CODCOLEGIADO, CCONFISCAL, FECHA,NUMFACTCOMPLETO,'Q0375006D' AS DECLARADO, '9' AS COLUMNAPF, 'COAATICC" & anio & "' AS LINEA FROM COAATICC" & anio & ",COLEGIADOS WHERE CODCOLEGIADO=CCOLEGIADO AND CCONFISCAL=1 AND FECHA>=@fecha_inicio AND FECHA<=@fecha_fin and CODCOLEGIADO<>0 " & _
                    " UNION SELECT  DISTINCT NUMFACT,CODCOLEGIADO, CCONFISCAL, FECHA,NUMFACTCOMPLETO,'Q0375006D' AS DECLARADO, '9' AS COLUMNAPF, 'COAATICR" & anio & "' AS LINEA FROM COAATICR" & anio & ",COLEGIADOS WHERE CODCOLEGIADO=CCOLEGIADO AND CCONFISCAL=1 AND FECHA>=@fecha_inicio AND FECHA<=@fecha_fin and CODCOLEGIADO<>0 " & _
                    " UNION SELECT  DISTINCT NUMFACT,CODCOLEGIADO, CCONFISCAL, FECHA,NUMFACTCOMPLETO,'Q0375006D' AS DECLARADO, '9' AS COLUMNAPF, 'COAATISS" & anio & "' AS LINEA FROM COAATISS" & anio & ",COLEGIADOS WHERE CODCOLEGIADO=CCOLEGIADO AND CCONFISCAL=1 AND FECHA>=@fecha_inicio AND FECHA<=@fecha_fin and CODCOLEGIADO<>0 " & _
                    " UNION SELECT  DISTINCT NUMFACT,CODCOLEGIADO, CCONFISCAL, FECHA,NUMFACTCOMPLETO,'Q0375006D' AS DECLARADO, '9' AS COLUMNAPF, 'COAATISR" & anio & "' AS LINEA FROM COAATISR" & anio & ",COLEGIADOS WHERE CODCOLEGIADO=CCOLEGIADO AND CCONFISCAL=1 AND FECHA>=@fecha_inicio AND FECHA<=@fecha_fin and CODCOLEGIADO<>0 " & _
                    " UNION SELECT  DISTINCT NUMFACT,CODCOLEGIADO, CCONFISCAL, FECHA,NUMFACTCOMPLETO,'V28865855' AS DECLARADO, '9' AS COLUMNAPF, 'FACTMUSAAT" & anio & "' AS LINEA FROM FACTMUSAAT" & anio & ",COLEGIADOS WHERE CODCOLEGIADO=CCOLEGIADO AND CCONFISCAL=1 AND FECHA>=@fecha_inicio AND FECHA<=@fecha_fin and CODCOLEGIADO<>0 " & _
                    " UNION SELECT  DISTINCT NUMFACT,CODCOLEGIADO, CCONFISCAL, FECHA,NUMFACTCOMPLETO,'V28865855' AS DECLARADO, '9' AS COLUMNAPF, 'FACTMUSAATABONOS" & anio & "' AS LINEA FROM FACTMUSAATABONOS" & anio & ",COLEGIADOS WHERE CODCOLEGIADO=CCOLEGIADO AND CCONFISCAL=1 AND FECHA>=@fecha_inicio AND FECHA<=@fecha_fin and CODCOLEGIADO<>0 " & _
                    " UNION SELECT  DISTINCT NUMFACT,CODCOLEGIADO, CCONFISCAL, FECHA,NUMFACTCOMPLETO,'A08169294' AS DECLARADO, '17' AS COLUMNAPF, 'MUSAATAS" & anio & "' AS LINEA FROM MUSAATAS" & anio & ",COLEGIADOS WHERE CODCOLEGIADO=CCOLEGIADO AND CCONFISCAL=1 AND FECHA>=@fecha_inicio AND FECHA<=@fecha_fin and CODCOLEGIADO<>0 " & _
                    " UNION SELECT  DISTINCT NUMFACT,CODCOLEGIADO, CCONFISCAL, FECHA,NUMFACTCOMPLETO,'A08169294' AS DECLARADO, '17' AS COLUMNAPF, 'MUSAATASR" & anio & "' AS LINEA FROM MUSAATASR" & anio & ",COLEGIADOS WHERE CODCOLEGIADO=CCOLEGIADO AND CCONFISCAL=1 AND FECHA>=@fecha_inicio AND FECHA<=@fecha_fin and CODCOLEGIADO<>0 " & _
                    " UNION SELECT  DISTINCT NUMFACT,CODCOLEGIADO, CCONFISCAL, FECHA,NUMFACTCOMPLETO,'W0072130H' AS DECLARADO, '9' AS COLUMNAPF, 'MUSAATZZ" & anio & "' AS LINEA FROM MUSAATZZ" & anio & ",COLEGIADOS WHERE CODCOLEGIADO=CCOLEGIADO AND CCONFISCAL=1 AND FECHA>=@fecha_inicio AND FECHA<=@fecha_fin and CODCOLEGIADO<>0 " & _
                    " UNION SELECT  DISTINCT NUMFACT,CODCOLEGIADO, CCONFISCAL, FECHA,NUMFACTCOMPLETO,'W0072130H' AS DECLARADO, '9' AS COLUMNAPF, 'MUSAATZR" & anio & "' AS LINEA FROM MUSAATZR" & anio & ",COLEGIADOS WHERE CODCOLEGIADO=CCOLEGIADO AND CCONFISCAL=1 AND FECHA>=@fecha_inicio AND FECHA<=@fecha_fin and CODCOLEGIADO<>0 " & _
                    " UNION SELECT  DISTINCT NUMFACT,CODCOLEGIADO, CCONFISCAL, FECHA,NUMFACTCOMPLETO,'A79269254' AS DECLARADO, '17' AS COLUMNAPF, 'MUSAATEE" & anio & "' AS LINEA FROM MUSAATEE" & anio & ",COLEGIADOS WHERE CODCOLEGIADO=CCOLEGIADO AND CCONFISCAL=1 AND FECHA>=@fecha_inicio AND FECHA<=@fecha_fin and CODCOLEGIADO<>0 " & _
                    " UNION SELECT  DISTINCT NUMFACT,CODCOLEGIADO, CCONFISCAL, FECHA,NUMFACTCOMPLETO,'A79269254' AS DECLARADO, '17' AS COLUMNAPF, 'MUSAATER" & anio & "' AS LINEA FROM MUSAATER" & anio & ",COLEGIADOS WHERE CODCOLEGIADO=CCOLEGIADO AND CCONFISCAL=1 AND FECHA>=@fecha_inicio AND FECHA<=@fecha_fin and CODCOLEGIADO<>0 " & _
                    " UNION SELECT  DISTINCT NUMFACT,CODCOLEGIADO, CCONFISCAL, FECHA,NUMFACTCOMPLETO,'G28618536' AS DECLARADO, '3' AS COLUMNAPF, 'MUSAATPP" & anio & "' AS LINEA FROM MUSAATPP" & anio & ",COLEGIADOS WHERE CODCOLEGIADO=CCOLEGIADO AND CCONFISCAL=1 AND FECHA>=@fecha_inicio AND FECHA<=@fecha_fin and CODCOLEGIADO<>0 " & _
                    " UNION SELECT  DISTINCT NUMFACT,CODCOLEGIADO, CCONFISCAL, FECHA,NUMFACTCOMPLETO,'G28618536' AS DECLARADO, '3' AS COLUMNAPF, 'MUSAATPR" & anio & "' AS LINEA FROM MUSAATPR" & anio & ",COLEGIADOS WHERE CODCOLEGIADO=CCOLEGIADO AND CCONFISCAL=1 AND FECHA>=@fecha_inicio AND FECHA<=@fecha_fin and CODCOLEGIADO<>0 " & _
                    " UNION SELECT  DISTINCT NUMFACT,CODCOLEGIADO, CCONFISCAL, FECHA,NUMFACTCOMPLETO,'B53638342' AS DECLARADO, '9' AS COLUMNAPF, 'MUSAATGG" & anio & "' AS LINEA FROM MUSAATGG" & anio & ",COLEGIADOS WHERE CODCOLEGIADO=CCOLEGIADO AND CCONFISCAL=1 AND FECHA>=@fecha_inicio AND FECHA<=@fecha_fin and CODCOLEGIADO<>0 " & _
                    " UNION SELECT  DISTINCT NUMFACT,CODCOLEGIADO, CCONFISCAL, FECHA,NUMFACTCOMPLETO,'B53638342' AS DECLARADO, '9' AS COLUMNAPF, 'MUSAATGR" & anio & "' AS LINEA FROM MUSAATGR" & anio & ",COLEGIADOS WHERE CODCOLEGIADO=CCOLEGIADO AND CCONFISCAL=1 AND FECHA>=@fecha_inicio AND FECHA<=@fecha_fin and CODCOLEGIADO<>0"
            Next
            ' The ORDER BY applies to the whole UNION, so sheet rows come out grouped by member
            ' and then by date.
            strSQL = strSQL & " ORDER BY CODCOLEGIADO,FECHA"
            Dim CaCn As SqlClient.SqlCommand

            Dim importe As Double
            Dim iva As Double
            Dim ivat As Double
            Dim CODCOLEGIADOOFICIAL2 As String
            importe = 0
            importe2 = 0
            iva = 0

            ' The dates go in as parameters, but the year is concatenated into the table names,
            ' which cannot be parameterised.
            CaCn = New SqlClient.SqlCommand(strSQL, cn)
            CaCn.Parameters.AddWithValue("@fecha_inicio", fecha_inicio)
            CaCn.Parameters.AddWithValue("@fecha_fin", fecha_fin)


            dt = New DataTable
            Dim reader0 As SqlClient.SqlDataReader
            reader0 = CaCn.ExecuteReader

            dt.Load(reader0)
            dt.TableName = "TABLALECTURA"

            ' Output starts at sheet row 3.
            fila = 3

            If dt.Rows.Count > 0 Then

                For Each row As DataRow In dt.Rows


                    ' Looks up the member's official code once per header row and left-pads it
                    ' with zeros to five characters, so 42 becomes 00042.
                    CODCOLEGIADOOFICIAL2 = LanzarSQL_String("SELECT CCOLEGIADOOFICIAL FROM COLEGIADOS WHERE CCOLEGIADO=" & row("codcolegiado"), "cn").PadLeft(5, "0")
                    'CLAVE
                    ws.Cells(fila, 2) = CODCOLEGIADOOFICIAL2
                    'MODELO
                    ws.Cells(fila, 3) = 1
                    'FECHA
                    ws.Cells(fila, 4) = row("FECHA")
                    'NUMFACT
                    ws.Cells(fila, 5) = row("NUMFACTCOMPLETO") & row("NUMFACT")
                    'nif
                    ws.Cells(fila, 6) = row("DECLARADO")
                    'ESPECIFIQUE
                    ws.Cells(fila, 7) = 1
                    'COLUMNAPF
                    ws.Cells(fila, 12) = row("COLUMNAPF")

                    ' ESPECIFIQUE
                    ws.Cells(fila, 17) = 1
                    ' ESPECIFIQUE
                    ws.Cells(fila, 18) = 1
                    ' ESPECIFIQUE
                    ws.Cells(fila, 19) = 1
                    ' LINEA names the table this header came from, so its detail lines are read
                    ' from the same year's table; lines with IMPORTE 0 are left out.
                    SQLT = "SELECT  IMPORTE, IVA, CONCEPTO FROM " & row("LINEA") & " WHERE NUMFACT=@NUMFACT AND IMPORTE<>0"
                    Dim CORTCN As New SqlClient.SqlCommand(SQLT, cn)
                    CORTCN.Parameters.AddWithValue("@NUMFACT", row("NUMFACT"))
                    Dim ct As New DataTable

                    Dim readercort As SqlClient.SqlDataReader
                    readercort = CORTCN.ExecuteReader
                    ct.Load(readercort)
                    ct.TableName = "TABLALECTURA2"

                    If ct.Rows.Count > 0 Then
                        ' These totals are reset for each invoice, so a header never carries over
                        ' amounts from the previous one.
                        Dim resultado2 As Double = 0
                        importe2 = 0
                        iva = 0

                        ivat = 0
                        Dim mmcod As String
                        mmcod = ""
                        Dim resultado As Double = 0
                        Dim resultad As Double = 0
                        importe = 0



                        For Each rown As DataRow In ct.Rows

                            ' Each line amount is rounded to 2 decimals with banker's rounding
                            ' before it is added.
                            resultad = rown("IMPORTE")
                            resultad = Math.Round(resultad, 2, MidpointRounding.ToEven)
                            ' importe here holds the line's VAT rate as a percentage, not an
                            ' amount.
                            importe = rown("IVA")
                            ' Calculamos la base imponible
                            importe2 = resultad + importe2
                            importe2 = Math.Round(importe2, 2, MidpointRounding.ToEven)
                            ' Calculamos IVA
                            iva = resultad * importe / 100
                            iva = Math.Round(iva, 2, MidpointRounding.ToEven)
                            ivat = ivat + iva
                            ' Worked through: lines of 100.00 and 50.00 at a rate of 21 give a
                            ' base of 150.00, VAT of 21.00 + 10.50 = 31.50, and a total of 181.50.
                            resultado2 = importe2 + ivat
                            ' Each concept is put in front of the ones before it, so column 20
                            ' lists concepts in reverse of the order read.
                            mmcod = rown("CONCEPTO") & " " & mmcod
                        Next
                        'BASE IMPONIBLE
                        ws.Cells(fila, 8) = importe2
                        ' ACTIVAR iva
                        ws.Cells(fila, 10) = ivat
                        ' After the loop importe holds only the last detail line's rate. Rates 0,
                        ' 4 and 10 map to codes 0, 1 and 2, and any other rate, such as 21, maps
                        ' to 3.
                        Select Case importe
                            Case 0
                                datoauxiliar = 0
                            Case 4
                                datoauxiliar = 1
                            Case 10
                                datoauxiliar = 2
                            Case Else
                                datoauxiliar = 3
                        End Select
                        'TIPO IVA
                        ws.Cells(fila, 9) = datoauxiliar
                        ' IMPORTE DE RETRIBUCION TOTAL EN ESPECIE
                        ws.Cells(fila, 13) = resultado2
                        'SIEMPRE ULTIMA COLUMNA CONCEPTO
                        ws.Cells(fila, 20) = mmcod
                    End If
                    ' A new command and table are built for every header row, and these lines drop
                    ' the references before the next one.
                    ct = Nothing
                    CORTCN = Nothing
                    ' The row advances for every header, so an invoice with no nonzero lines still
                    ' leaves a row holding only the columns written above.
                    fila = fila + 1
                Next row
            End If
            dt = Nothing
            CaCn = Nothing

            Me.Cursor = Cursors.Default
            ' The workbook is shown to the user unsaved, and the user decides whether to keep it.
            app.Visible = True

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' Any failure, including a bad date or SQL error, closes Excel and shows the same
            ' template message; the real exception text is kept only through AlmacenarERROR.
            CerrarExcel(app)
            MsgBox("No puede abrirse el fichero: " & plantilla)
            AlmacenarERROR("Incidencia-cc1", ex.Message, "econ_fiscal - CmdImprimir_Click", False)
        End Try
    End Sub
End Class

' Builds an Excel workbook of activity counts for the date range chosen in the dtpMovIni and
' dtpMovFin pickers, then saves it to a temporary file and opens it. First it sets both pickers to
' whole-day bounds, which every later query reads. Next, a long run of separate queries on the
' open connection cn each fills one labelled row of the left block (columns B to F), and the row
' counter F_Bloque moves down one row per query. A final detail query feeds arrays indexed by
' intervention type, and those arrays become the right block (columns H to L). Any exception stops
' the report: the error is shown and logged, and no file is written.
Imports System.Data.SqlClient
Imports iTextSharp.text.pdf
Imports iTextSharp.text

Imports ClosedXML.Excel
Imports iTextSharp.text.html
Imports System.Net.Mail

Partial Public Class fListadosEntreFechas
    Inherits Form

    ''' <summary>
    ''' Needs cn to be open before it is called, because every SqlCommand here runs on it directly.
    ''' Writes the normalised range back into both pickers, so the form shows the adjusted values
    ''' afterwards.
    ''' </summary>
    Private Sub F_Movimientos_Colegiales_v2()
        Try
            Dim miSQL As String
            Dim nombreARchivo As String
            ' F_Bloque is the current row of the left counts block, and F_BloqueTI is the next
            ' free row of the right intervention-type block. Both are 1-based worksheet row
            ' numbers.
            Dim F_Bloque As Integer
            Dim F_BloqueTI As Long

            Dim contador As Integer

            Dim miLibroExcel As XLWorkbook
            Dim miHojaExcel As IXLWorksheet


            ' One DataTable variable serves every query: after each value is read it is set to
            ' Nothing, and a new one is created before the next Load.
            Dim dt As New DataTable
            ' Holds each Norma value as a Double before it is added to the per-type total.
            Dim _Valor As Double


            miLibroExcel = New XLWorkbook
            ' The workbook's only sheet; every cell written below goes here.
            miHojaExcel = miLibroExcel.AddWorksheet(1).Worksheet

            ' The wait cursor is reset after the Try block. Because the Catch handles every
            ' Exception, the reset runs whether the report succeeds or fails.
            Cursor = Cursors.WaitCursor


            ' All columns start at width 12. Column A becomes a narrow margin, and F, which holds
            ' only numbers, is narrower than the label columns.
            miHojaExcel.Columns.Width = 12
            miHojaExcel.Column("A").Width = 5
            miHojaExcel.Column("F").Width = 8

            ' The title spans B2:F2 while the fill covers A2:F2, so the blue band also runs under
            ' the margin column.
            miHojaExcel.Range("B2:F2").Merge()
            miHojaExcel.Range("A2:F2").Style.Fill.BackgroundColor = XLColor.CarolinaBlue
            miHojaExcel.Cell("B2").Style.Font.Bold = True
            miHojaExcel.Cell("B2").Style.Font.FontColor = XLColor.White
            ' Uses .Date of each picker, so the title shows the chosen days without times,
            ' whatever the pickers held before the normalisation below.
            miHojaExcel.Cell("B2").Value = "INFORME MOVIMIENTOS COLEGIALES    " & dtpMovIni.Value.Date & " - " & dtpMovFin.Value.Date
            ' The bounds are whole days, whatever clock time the pickers hold: from midnight of the
            ' first day to the last instant of the last day.
            dtpMovIni.Value = dtpMovIni.Value.Date
            ' Re-running is stable: if the end picker already holds 10 March 23:59:59.997, its
            ' .Date is 10 March, and the bound comes out the same again.
            dtpMovFin.Value = dtpMovFin.Value.Date.AddDays(1).AddMilliseconds(-3)

            ' Starts at 3 because each metric adds 1 before writing, so the first count lands on
            ' row 4, the row where the bold and border ranges at the end begin.
            F_Bloque = 3

            ' COUNT always returns exactly one row, even when nothing matches, so Rows(0).Item(0)
            ' exists for every count row below.
            miSQL = "select count(NContrato) from contratos where FechaContrato >= '" & dtpMovIni.Value & "' and FechaContrato <= '" & dtpMovFin.Value & "'"
            Dim DatosC1 As New SqlCommand(miSQL, cn)
            ' The reader's single row and column become dt.Rows(0).Item(0), which the label row
            ' below copies into column F.
            dt.Load(DatosC1.ExecuteReader())

            ' Every metric row follows this pattern: B to E are merged to hold the label, and F
            ' holds the value, all on the same F_Bloque row.
            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Expedientes Entrada"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            ' Clearing dt here is why each later block creates a new DataTable before Load;
            ' calling Load on Nothing would throw.
            dt = Nothing

            ' The digital and counter-entry rows split the entry count by CNContratoExportacion:
            ' greater than 0, or 0 or NULL. A negative value falls in neither, so only when there
            ' are none do the two rows add up to the total above.
            miSQL = "select count(NContrato) from contratos where CNContratoExportacion>0 and FechaContrato >= '" & dtpMovIni.Value & "' and FechaContrato <= '" & dtpMovFin.Value & "'"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "   -   Entrada Digital:"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            miSQL = "select count(NContrato) from contratos where (CNContratoExportacion=0 or CNContratoExportacion is null) and FechaContrato >= '" & dtpMovIni.Value & "' and FechaContrato <= '" & dtpMovFin.Value & "'"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "   -   Entrada Ventanilla:"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' From here on, the visado rows filter on FechaVisado rather than FechaContrato. A
            ' contract entered in one range and visado in another is therefore counted in
            ' different reports.
            miSQL = "select count(NContrato) from contratos where FechaVisado >= '" & dtpMovIni.Value & "' and FechaVisado <= '" & dtpMovFin.Value & "'"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Expedientes Visado/Redap"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            miSQL = "select count(NContrato) from contratos where cctp=1 and FechaVisado >= '" & dtpMovIni.Value & "' and FechaVisado <= '" & dtpMovFin.Value & "'"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "   -   Visados:"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            miSQL = "select count(NContrato) from contratos where CCHKREDAP=1 and FechaVisado >= '" & dtpMovIni.Value & "' and FechaVisado <= '" & dtpMovFin.Value & "'"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "   -   Registrados:"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' The province is passed as a parameter. If G_ProvinciaColegio is Nothing, an empty
            ' string is sent, so only rows whose provincia is an empty string match.
            miSQL = "select count(NContrato) from contratos where provincia=@provincia and FechaVisado >= '" & dtpMovIni.Value & "' and FechaVisado <= '" & dtpMovFin.Value & "' and Intercolegial = 'True'"
            DatosC1 = New SqlCommand(miSQL, cn)
            DatosC1.Parameters.AddWithValue("@provincia", If(G_ProvinciaColegio, ""))
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            ' Mid keeps at most the first 15 characters of the province name in the label.
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Expedientes Visados Intercolegiales " & Mid(G_ProvinciaColegio, 1, 15)
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' Same filter with <> on the province. Rows whose provincia is NULL satisfy neither =
            ' nor <>, so they appear in neither intercolegial row.
            miSQL = "select count(NContrato) from contratos where provincia<>@provincia and FechaVisado >= '" & dtpMovIni.Value & "' and FechaVisado <= '" & dtpMovFin.Value & "' and Intercolegial = 'True'"
            DatosC1 = New SqlCommand(miSQL, cn)
            DatosC1.Parameters.AddWithValue("@provincia", If(G_ProvinciaColegio, ""))
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Expedientes Visados Intercolegiales Externos"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' CFO rows are selected by FechaCertificado, the only query here on that date column.
            miSQL = "select count(NContrato) from contratos where FechaCertificado >= '" & dtpMovIni.Value & "' and FechaCertificado <= '" & dtpMovFin.Value & "'"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  CFO"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' The with and without collection-management rows split on C_GESTIONCOBRO being 1, or
            ' being 0 or NULL. Any other value is counted in neither row.
            miSQL = "select count(NContrato) from contratos where C_GESTIONCOBRO=1 AND FechaVisado >= '" & dtpMovIni.Value & "' and FechaVisado <= '" & dtpMovFin.Value & "'"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Visado/Redap CON gestión cobro"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            miSQL = "select count(NContrato) from contratos where (C_GESTIONCOBRO=0 OR C_GESTIONCOBRO IS NULL) AND FechaVisado >= '" & dtpMovIni.Value & "' and FechaVisado <= '" & dtpMovFin.Value & "'"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Visado/Redap SIN gestión cobro"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' The status rows count cEstadoDigital from 0 to 14, one query each, but not all on
            ' the same date column. States 2 and 5 use FechaVisado, states 6, 7 and 9 use
            ' FechaAnulado, and the rest use FechaContrato, so the status rows need not add up to
            ' the entry total.
            miSQL = "select count(NContrato) from contratos where FechaContrato >= '" & dtpMovIni.Value & "' and FechaContrato <= '" & dtpMovFin.Value & "' and cEstadoDigital = 0"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Expedientes Estado - Alta"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            miSQL = "select count(NContrato) from contratos where FechaContrato >= '" & dtpMovIni.Value & "' and FechaContrato <= '" & dtpMovFin.Value & "' and cEstadoDigital = 1"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Expedientes Estado - Recepcionado"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' State 2 is filtered by visado date, not contract date.
            miSQL = "select count(NContrato) from contratos where FechaVisado >= '" & dtpMovIni.Value & "' and FechaVisado <= '" & dtpMovFin.Value & "' and cEstadoDigital = 2"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Expedientes Estado - Registrado"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            miSQL = "select count(NContrato) from contratos where FechaContrato >= '" & dtpMovIni.Value & "' and FechaContrato <= '" & dtpMovFin.Value & "' and cEstadoDigital = 3"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Expedientes Estado - Retenido"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            miSQL = "select count(NContrato) from contratos where FechaContrato >= '" & dtpMovIni.Value & "' and FechaContrato <= '" & dtpMovFin.Value & "' and cEstadoDigital = 4"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Expedientes Estado - Requerido"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            miSQL = "select count(NContrato) from contratos where FechaVisado >= '" & dtpMovIni.Value & "' and FechaVisado <= '" & dtpMovFin.Value & "' and cEstadoDigital = 5"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Expedientes Estado - Visado"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' States 6, 7 and 9 use FechaAnulado. A contract in one of these states with a NULL
            ' FechaAnulado is never counted.
            miSQL = "select count(NContrato) from contratos where FechaAnulado >= '" & dtpMovIni.Value & "' and FechaAnulado <= '" & dtpMovFin.Value & "' and cEstadoDigital = 6"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Expedientes Estado - Anulado"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            miSQL = "select count(NContrato) from contratos where FechaAnulado >= '" & dtpMovIni.Value & "' and FechaAnulado <= '" & dtpMovFin.Value & "' and cEstadoDigital = 7"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Expedientes Estado - Renunciado"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            miSQL = "select count(NContrato) from contratos where FechaContrato >= '" & dtpMovIni.Value & "' and FechaContrato <= '" & dtpMovFin.Value & "' and cEstadoDigital = 8"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Expedientes Estado - Denegado"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            miSQL = "select count(NContrato) from contratos where FechaAnulado >= '" & dtpMovIni.Value & "' and FechaAnulado <= '" & dtpMovFin.Value & "' and cEstadoDigital = 9"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Expedientes Estado - Suspendido"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            miSQL = "select count(NContrato) from contratos where FechaContrato >= '" & dtpMovIni.Value & "' and FechaContrato <= '" & dtpMovFin.Value & "' and cEstadoDigital = 10"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Expedientes Estado - Anexos"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            miSQL = "select count(NContrato) from contratos where FechaContrato >= '" & dtpMovIni.Value & "' and FechaContrato <= '" & dtpMovFin.Value & "' and cEstadoDigital = 11"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Expedientes Estado - Corregido"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            miSQL = "select count(NContrato) from contratos where FechaContrato >= '" & dtpMovIni.Value & "' and FechaContrato <= '" & dtpMovFin.Value & "' and cEstadoDigital = 12"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Expedientes Estado - Revisado"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            miSQL = "select count(NContrato) from contratos where FechaContrato >= '" & dtpMovIni.Value & "' and FechaContrato <= '" & dtpMovFin.Value & "' and cEstadoDigital = 13"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Expedientes Estado - Visador Pend"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            miSQL = "select count(NContrato) from contratos where FechaContrato >= '" & dtpMovIni.Value & "' and FechaContrato <= '" & dtpMovFin.Value & "' and cEstadoDigital = 14"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Expedientes Estado - Visador OK"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' Contracts with AmpliacionObra greater than 0 are counted here. The housing sum below
            ' leaves them out by requiring AmpliacionObra to be NULL or 0.
            miSQL = "select count(NContrato) from contratos where FechaContrato >= '" & dtpMovIni.Value & "' and FechaContrato <= '" & dtpMovFin.Value & "' and AmpliacionObra > 0"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Expedientes Reanudados"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' The implicit join on NContrato=ENContrato counts only contracts that have a matching
            ' ESTADISTICA row. Only intervention types 14 and 17, visado in the range, are summed.
            miSQL = "select sum(nviviendas) from contratos,ESTADISTICA where NContrato=ENContrato and (TipoIntervencionProfesional='14'  or TipoIntervencionProfesional='17' )" &
                    "  and FechaVisado >= '" & dtpMovIni.Value & "' and FechaVisado <= '" & dtpMovFin.Value & "' AND (AmpliacionObra IS NULL OR AmpliacionObra =0) "
            ' This value comes from the helper in funcionesGenerales, not from dt, and is written
            ' to F as a Long.
            Dim nViv As Long = funcionesGenerales.LanzarSQL_Long(miSQL, "cn")

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº de Viviendas VISADA Tipo Intervención(14-17)"
            miHojaExcel.Cell("F" & F_Bloque).Value = nViv
            dt = Nothing


            ' Unlike COUNT, SUM returns NULL when no log rows fall in the range, so the cell gets
            ' DBNull.Value rather than 0.
            miSQL = "select sum(Contador) from log_numVisados where Fecha >= '" & dtpMovIni.Value & "' and Fecha <= '" & dtpMovFin.Value & "'"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº de documentos (PDF) visados / registrados"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing


            ' Unlike the other queries, this one compares against the dates alone. The upper bound
            ' is midnight of the day after the end date, so the whole last day is counted.
            miSQL = "select count(clave) from Contrato_Movimientos where mov_fecha >= '" & dtpMovIni.Value.Date & "' and mov_fecha < '" & dtpMovFin.Value.Date.AddDays(1) & "' and mov_denominacion = 'ACTA DE APROBACIÓN'"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Actas de aprobación visadas / Libro de incidencias"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing


            ' Each register query below counts one table's key column between the same full-day
            ' bounds.
            miSQL = "select count(locodigo) from LibroOrdenes where lofecha >= '" & dtpMovIni.Value & "' and lofecha <= '" & dtpMovFin.Value & "'"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Libros de obra"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing


            ' The register rows come in pairs: entries and exits, each read from both the plain
            ' table and the _Agencia table, giving four rows.
            miSQL = "select count(RENumeroEntrada) from Registro_Entradas where REFechaEntrada >= '" & dtpMovIni.Value & "' and REFechaEntrada <= '" & dtpMovFin.Value & "'"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Registros de entrada - COAAT"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing


            miSQL = "select count(RENumeroEntrada) from Registro_Entradas_Agencia where REFechaEntrada >= '" & dtpMovIni.Value & "' and REFechaEntrada <= '" & dtpMovFin.Value & "'"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Registros de entrada - Agencia"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing


            miSQL = "select count(RSNumeroSalida) from Registro_Salidas where RSFechaSalida >= '" & dtpMovIni.Value & "' and RSFechaSalida <= '" & dtpMovFin.Value & "'"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Registros de salida - COAAT"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing


            miSQL = "select count(RSNumeroSalida) from Registro_Salidas_Agencia where RSFechaSalida >= '" & dtpMovIni.Value & "' and RSFechaSalida <= '" & dtpMovFin.Value & "'"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Nº Registros de salida - Agencia"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing


            ' Altas filter on the join date and on the current Situacion. A member who joined
            ' within the range but is now 'Baja' is not counted as an alta.
            miSQL = "select count(CColegiado) from COLEGIADOS where FechaColegiado >= '" & dtpMovIni.Value & "' and FechaColegiado <= '" & dtpMovFin.Value & "' and Situacion = 'Alta' and (Acreditado = 'Residente' or Acreditado = 'No residente')"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Altas colegiados"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing


            ' Bajas use FechaBaja and require Situacion = 'Baja'. Only Acreditado values
            ' 'Residente' or 'No residente' count here; 'Acreditado' has its own two rows.
            miSQL = "select count(CColegiado) from COLEGIADOS where FechaBaja >= '" & dtpMovIni.Value & "' and FechaBaja <= '" & dtpMovFin.Value & "' and Situacion = 'Baja' and (Acreditado = 'Residente' or Acreditado = 'No residente')"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Bajas colegiados"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            miSQL = "select count(CColegiado) from COLEGIADOS where FechaColegiado >= '" & dtpMovIni.Value & "' and FechaColegiado <= '" & dtpMovFin.Value & "' and Situacion = 'Alta' and Acreditado = 'Acreditado'"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Altas colegiados acreditados"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing


            miSQL = "select count(CColegiado) from COLEGIADOS where FechaBaja >= '" & dtpMovIni.Value & "' and FechaBaja <= '" & dtpMovFin.Value & "' and Situacion = 'Baja' and Acreditado = 'Acreditado'"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            F_Bloque += 1
            miHojaExcel.Range("B" & F_Bloque & ":E" & F_Bloque).Merge()
            miHojaExcel.Cell("B" & F_Bloque).Value = "  Bajas colegiados acreditados"
            miHojaExcel.Cell("F" & F_Bloque).Value = dt.Rows(0).Item(0)
            dt = Nothing

            '============ INFORME ===============================================================================

            miSQL = "Select TipoIntervencionProfesional , nviviendas ,PRESUPUESTO , Norma   from contratos,estadistica" &
                    " where ncontrato=encontrato" &
                    " and   fechavisado >= '" & dtpMovIni.Value & "' and fechavisado <= '" & dtpMovFin.Value & "'"
            DatosC1 = New SqlCommand(miSQL, cn)
            dt = New DataTable
            dt.Load(DatosC1.ExecuteReader())

            ' Each array has 101 slots, indices 0 to 100, indexed by the intervention type code. A
            ' code above 100 throws IndexOutOfRangeException, the Catch reports it, and no file is
            ' saved.
            Dim vecNumRegImpresos As Long() = New Long(100) {}
            Dim vecNviviendasImpresoos As Long() = New Long(100) {}
            Dim vecPemcImpresos As Double() = New Double(100) {}
            Dim vecNormaImpresos As Double() = New Double(100) {}

            'Cargo los vector para sacar los totales
            '---------------------------------------
            Dim miRegistro As DataRow

            ' For example, a row with type '17', 4 viviendas and PRESUPUESTO 1000 adds 1 to slot
            ' 17 of the count, 4 to its housing total and 1000 to its budget total.
            For Each miRegistro In dt.Rows

                Dim tts As Long = 0
                ' A type that is NULL or non-numeric leaves tts at 0. Zero and negative types are
                ' then skipped, so such rows are not counted anywhere in the right block.
                If IsNumeric(miRegistro!TipoIntervencionProfesional) Then
                    tts = miRegistro!TipoIntervencionProfesional
                End If

                If tts > 0 Then

                    ' The contract is counted even when its housing, budget or Norma values are
                    ' missing. Each missing value simply adds nothing to its own total.
                    vecNumRegImpresos(tts) = vecNumRegImpresos(tts) + 1

                    If IsNumeric(miRegistro!nviviendas) Then vecNviviendasImpresoos(tts) += miRegistro!nviviendas
                    If IsNumeric(miRegistro!PRESUPUESTO) Then vecPemcImpresos(tts) += miRegistro!PRESUPUESTO

                    If IsNumeric(miRegistro!Norma) Then
                        ' Converting to a Double here makes Norma add up like the budget.
                        _Valor = miRegistro!Norma
                        vecNormaImpresos(tts) += _Valor
                    End If
                End If
            Next


            ' Type rows start at 5, just below the header row 4 written next.
            F_BloqueTI = 5

            miHojaExcel.Range("H2:L2").Merge()
            miHojaExcel.Range("H2:L2").Style.Fill.BackgroundColor = XLColor.CarolinaBlue
            miHojaExcel.Cell("H2").Style.Font.Bold = True
            miHojaExcel.Cell("H2").Style.Font.FontColor = XLColor.White
            miHojaExcel.Cell("H2").Value = "INFORME POR TIPO DE INTERVENCIÓN"

            miHojaExcel.Cell("H4").Value = "TI"
            miHojaExcel.Cell("I4").Value = "Contratos"
            miHojaExcel.Cell("J4").Value = "Viviendas"
            miHojaExcel.Cell("K4").Value = "Presupuesto"
            miHojaExcel.Range("H4:L4").Style.Font.Bold = True
            ' The L column heading, and the Norma values below it, are written only when the
            ' prefix is "CO". For any other prefix, L stays empty, although it is still bordered.
            Select Case G_ProvinciaColegio_Prefijo
                Case "CO" : miHojaExcel.Cell("L4").Value = "C.A.P."
            End Select

            ' Loops from 1, matching the tts > 0 rule above, and prints only types that have at
            ' least one contract, in ascending code order and with no gaps.
            For contador = 1 To 100

                If vecNumRegImpresos(contador) > 0 Then

                    ' Format gives a two-digit text code, so type 7 is written as "07".
                    miHojaExcel.Cell("H" & F_BloqueTI).Value = Format(contador, "00")
                    miHojaExcel.Cell("I" & F_BloqueTI).Value = vecNumRegImpresos(contador)
                    miHojaExcel.Cell("J" & F_BloqueTI).Value = vecNviviendasImpresoos(contador)
                    ' Format returns text, so the cell holds a string rather than a number: 1234.5
                    ' is written as "1234.50".
                    miHojaExcel.Cell("K" & F_BloqueTI).Value = Format(vecPemcImpresos(contador), "##0.00")

                    Select Case G_ProvinciaColegio_Prefijo
                        Case "CO" : miHojaExcel.Cell("L" & F_BloqueTI).Value = Format(vecNormaImpresos(contador), "##0.00")
                    End Select

                    F_BloqueTI += 1
                End If

            Next

            ' Releases the detail table; dt is not used again in this method.
            dt = Nothing

            ' With the 39 metric rows starting at row 4, F_Bloque ends at 42, so this range covers
            ' B4:E42. Adding a metric above extends it automatically.
            miHojaExcel.Range("B4:E" & F_Bloque).Style.Font.Bold = True

            miHojaExcel.Range("B4:E" & F_Bloque).Style.Border.OutsideBorder = XLBorderStyleValues.Thin
            miHojaExcel.Range("B4:E" & F_Bloque).Style.Border.InsideBorder = XLBorderStyleValues.Thin
            miHojaExcel.Range("F4:F" & F_Bloque).Style.Border.OutsideBorder = XLBorderStyleValues.Thin
            miHojaExcel.Range("F4:F" & F_Bloque).Style.Border.InsideBorder = XLBorderStyleValues.Thin

            ' F_BloqueTI is still 5 only when no type was printed. In that case the type block
            ' gets no borders, because there are no rows to frame.
            If F_BloqueTI > 5 Then
                miHojaExcel.Range("H5:L" & (F_BloqueTI - 1)).Style.Border.OutsideBorder = XLBorderStyleValues.Thin
                miHojaExcel.Range("H5:L" & (F_BloqueTI - 1)).Style.Border.InsideBorder = XLBorderStyleValues.Thin
            End If

            ' The file gets an xlsx extension, as SaveAs needs to choose the Open XML format.
            nombreARchivo = funcionesGenerales.NuevoFicheroTemporal("xlsx")

            miLibroExcel.SaveAs(nombreARchivo)
            ' Starting the path lets the shell open the saved file with the program associated
            ' with xlsx.
            Process.Start(nombreARchivo)

            DatosC1 = Nothing

        Catch ex As Exception
            ' Any failure, whether from a query, an array index or the save, ends up here. The
            ' message is shown, then logged with the fixed code "Incidencia-284" and the method's
            ' identifier.
            MsgBox(ex.Message)
            funcionesGenerales.AlmacenarERROR("Incidencia-284", ex.Message, "Flistadosentrefechas-F_Movimientos_Colegiales", False)
        End Try

        ' Runs after both success and a caught error, so the form never stays on the wait cursor.
        Cursor = Cursors.Default
    End Sub

End Class

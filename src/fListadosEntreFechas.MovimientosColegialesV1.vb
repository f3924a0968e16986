' Builds a one-sheet Excel summary of activity counts for the period chosen in two date pickers,
' then opens it. Each figure comes from its own single-value SQL query, run on the form's
' connection cn with the same two date parameters. Each result goes on the next row, with its
' label merged across B:E and its value in F. The pickers are first widened to whole days, and
' that change stays visible on the form afterwards. Formatting is applied once all rows exist. The
' workbook is then saved to a temporary file and opened, and any failure is shown and logged
' instead.
Imports System.Data.SqlClient
Imports ClosedXML.Excel

Partial Public Class fListadosEntreFechas
    Inherits System.Windows.Forms.Form

#Region "Listados"
#Region "F_Movimientos_Colegiales_v1"
    ''' <summary>
    ''' Precondition: cn must already be open, because every command here executes on it directly
    ''' and nothing opens it. A closed connection makes the first ExecuteReader throw, which falls
    ''' into the Catch and produces no file. The 31 queries run in a fixed order, and that order
    ''' alone decides which sheet row each figure lands on.
    ''' </summary>
    Private Sub F_Movimientos_Colegiales_v1()
        Try
            Dim Ficherosalida As String
            Dim Fila As Integer
            Dim dt As DataTable
            Dim cm As SqlCommand
            Dim libro As XLWorkbook
            Dim hoja As IXLWorksheet

            Dim sqltexto As String

            ' Only the first query uses this table; every later block creates its own before
            ' loading.
            dt = New DataTable
            libro = New XLWorkbook
            ' AddWorksheet(1) places the sheet at position 1, and .Worksheet returns the sheet
            ' object that every later write goes through.
            hoja = libro.AddWorksheet(1).Worksheet

            ' The wait cursor is set before any work. Its reset sits after the Try block, so it is
            ' restored both after success and after a caught error.
            Me.Cursor = Cursors.WaitCursor

            '----------------------------------------------------------------------------'
            '---------------- FORMATO -> SALIDA EXCEL -> DE LA CABECERA -----------------'
            '----------------------------------------------------------------------------'
            hoja.Columns().Width = 12.0
            ' The blanket width of 12 is set first, so these two later calls override it: A
            ' becomes a narrow margin and F holds the numbers. Reversing the order would undo
            ' them.
            hoja.Column("A").Width = 5.0
            ' Resto de columnas más estrechas
            hoja.Column("F").Width = 8.0
            ' Cabeceras
            hoja.Range("B2:F2").Merge()
            ' The fill covers A2:F2 even though only B2:F2 is merged, so the blue band also runs
            ' across the margin cell A2.
            hoja.Range("A2:F2").Style.Fill.BackgroundColor = XLColor.CarolinaBlue   ' Color fondo
            hoja.Cell("B2").Style.Font.Bold = True
            hoja.Cell("B2").Style.Font.FontColor = XLColor.White                    ' Color Letra
            ' The title reads the pickers before they are normalised, but through .Date, so both
            ' values are at midnight. VB's Date-to-string conversion then prints only the date
            ' part, in the current culture's short format, with no time.
            hoja.Cell("B2").Value = "INFORME MOVIMIENTOS COLEGIALES    " & dtpMovIni.Value.Date & " - " & dtpMovFin.Value.Date
            ' The bounds are whole days, whatever clock time the pickers hold: from midnight of the
            ' first day to the last instant of the last day.
            dtpMovIni.Value = dtpMovIni.Value.Date
            ' Worked example: an end picker holding some day at 10:42 becomes that day at
            ' 23:59:59.997, and the start becomes midnight of its day. Running the report again
            ' gives the same values, since .Date of 23:59:59.997 is still that day. AddWithValue
            ' gives a DateTime parameter the SQL datetime type, which stores time in 1/300-second
            ' steps. That type would round .999 up to the next midnight and pull in rows stamped
            ' at the start of the following day, while .997 stays inside the day. If the start is
            ' later than the end, no row meets both bounds and every count comes out 0.
            dtpMovFin.Value = dtpMovFin.Value.Date.AddDays(1).AddMilliseconds(-3)

            '-------------------------------------------------------------------------------------------------------------------------------'
            '----------------------------------------------- CALCULO DE PRODUCCION -> SALIDA EXCEL ----------------------------------------'
            '-------------------------------------------------------------------------------------------------------------------------------'
            Fila = 3

            '========================== ENTRADAS ==========================

            sqltexto = "select count(NContrato) from contratos where FechaContrato >= @FechaIni and FechaContrato <= @FechaFin"

            ' Every figure follows the same pattern: a new command with both parameters, a one-row
            ' result loaded into a DataTable, Fila advanced, B:E of that row merged for the label,
            ' and the value put in F. Fila starts at 3 and is advanced before writing, so the
            ' first figure lands on row 4 and row 3 stays blank under the title.
            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            ' A count query returns exactly one row even when nothing matches, with the value 0,
            ' so reading Rows(0) below always finds a row for count queries.
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Nº Expedientes Entrada"
            ' Item(0) is the single unnamed result column of the query, written to F as the figure
            ' for this row.
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing

            'Expedientes Visados
            sqltexto = "select count(NContrato) from contratos where FechaVisado >= @FechaIni and FechaVisado <= @FechaFin"
            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            ' Loading into a table that already holds a row would add to its rows, not replace
            ' them. Each block therefore starts a fresh DataTable, keeping its own result at
            ' Rows(0).
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Nº Expedientes Visado/Redap"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing

            'Expedientes Intercolegiales
            sqltexto = "select count(NContrato) from contratos where FechaVisado >= @FechaIni and FechaVisado <= @FechaFin and Intercolegial = 'True'"

            ' Uses the same FechaVisado filter as the row above plus one extra condition, so this
            ' count can never exceed the Visado/Redap count. The flag is compared with the text
            ' 'True'.
            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Nº Expedientes Intercolegiales"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' ########################### ESTADO - ALTA       - (0) ###########################
            sqltexto = "select count(NContrato) from contratos where FechaContrato >= @FechaIni and FechaContrato <= @FechaFin and cEstadoDigital = 0"

            ' State rows count contracts whose cEstadoDigital currently holds the given number and
            ' whose chosen date lies in the period; they do not count state changes made during
            ' the period. A contract has a single state value, so it appears in at most one state
            ' row. The state rows filter on different date columns, though, so their total need
            ' not equal the Entrada row.
            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Nº Expedientes Estado - Alta"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' ########################### ESTADO - RECEPCIONADO  - (1) ###########################
            sqltexto = "select count(NContrato) from contratos where FechaContrato >= @FechaIni and FechaContrato <= @FechaFin and cEstadoDigital = 1"

            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Nº Expedientes Estado - Recepcionado"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' ########################### ESTADO - REGISTRADO  - (2) ###########################
            sqltexto = "select count(NContrato) from contratos where FechaVisado >= @FechaIni and FechaVisado <= @FechaFin and cEstadoDigital = 2"

            ' States 2 and 5 are filtered by FechaVisado rather than FechaContrato, so a contract
            ' entered earlier still counts here if it was visado within the period.
            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Nº Expedientes Estado - Registrado"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' ########################### ESTADO - RETENIDO    - (3) ###########################
            sqltexto = "select count(NContrato) from contratos where FechaContrato >= @FechaIni and FechaContrato <= @FechaFin and cEstadoDigital = 3"

            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Nº Expedientes Estado - Retenido"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' ########################### ESTADO - REQUERIDO   - (4) ###########################
            sqltexto = "select count(NContrato) from contratos where FechaContrato >= @FechaIni and FechaContrato <= @FechaFin and cEstadoDigital = 4"

            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Nº Expedientes Estado - Requerido"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing
            ' ########################### ESTADO - VISADO      - (5) ###########################
            sqltexto = "select count(NContrato) from contratos where FechaVisado >= @FechaIni and FechaVisado <= @FechaFin and cEstadoDigital = 5"

            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Nº Expedientes Estado - Visado"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing
            ' ########################### ESTADO - ANULADO     - (6) ###########################
            sqltexto = "select count(NContrato) from contratos where FechaAnulado >= @FechaIni and FechaAnulado <= @FechaFin and cEstadoDigital = 6"

            ' States 6, 7 and 9 are filtered by FechaAnulado. Here, too, the date column that
            ' decides membership differs from the one used for the Entrada row.
            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Nº Expedientes Estado - Anulado"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' ########################### ESTADO - RENUNCIADO  - (7) ###########################
            sqltexto = "select count(NContrato) from contratos where FechaAnulado >= @FechaIni and FechaAnulado <= @FechaFin and cEstadoDigital = 7"

            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Nº Expedientes Estado - Renunciado"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing
            ' ########################### ESTADO - DENEGADO    - (8) ###########################
            sqltexto = "select count(NContrato) from contratos where FechaContrato >= @FechaIni and FechaContrato <= @FechaFin and cEstadoDigital = 8"

            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Nº Expedientes Estado - Denegado"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing
            ' ########################### ESTADO - SUSPENDIDO  - (9) ###########################
            sqltexto = "select count(NContrato) from contratos where FechaAnulado >= @FechaIni and FechaAnulado <= @FechaFin and cEstadoDigital = 9"

            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Nº Expedientes Estado - Suspendido"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing
            ' ########################### ESTADO - ANEXOS      - (10) ###########################
            sqltexto = "select count(NContrato) from contratos where FechaContrato >= @FechaIni and FechaContrato <= @FechaFin and cEstadoDigital = 10"

            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Nº Expedientes Estado - Anexos"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing
            ' ########################### ESTADO - CORREGIDO   - (11) ###########################
            sqltexto = "select count(NContrato) from contratos where FechaContrato >= @FechaIni and FechaContrato <= @FechaFin and cEstadoDigital = 11"

            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Nº Expedientes Estado - Corregido"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing
            ' ########################### ESTADO - REVISADO    - (12) ###########################
            sqltexto = "select count(NContrato) from contratos where FechaContrato >= @FechaIni and FechaContrato <= @FechaFin and cEstadoDigital = 12"

            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Nº Expedientes Estado - Revisado"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing
            ' ########################### ESTADO - VISADO PEND - (13) ###########################
            sqltexto = "select count(NContrato) from contratos where FechaContrato >= @FechaIni and FechaContrato <= @FechaFin and cEstadoDigital = 13"

            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Nº Expedientes Estado - Visado Pend"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing
            ' ########################### ESTADO - VISADO OK   - (14) ###########################
            sqltexto = "select count(NContrato) from contratos where FechaContrato >= @FechaIni and FechaContrato <= @FechaFin and cEstadoDigital = 14"

            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Nº Expedientes Estado - Visado OK"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' ###################################################################################################################
            ' ### Conteo de viviendas por fecha de visado y tipo de intervención profesional (14 y 17) ###
            ' ###################################################################################################################

            sqltexto = "select sum(nviviendas) from contratos,ESTADISTICA where NContrato=ENContrato and (TipoIntervencionProfesional='14'  or TipoIntervencionProfesional='17' )  and FechaVisado >= @FechaIni and FechaVisado <= @FechaFin"
            ' The join keeps one row per matching ESTADISTICA record, so a contract with several
            ' records of type 14 or 17 adds its nviviendas once per record. The type codes are
            ' compared as text.
            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Nº de Viviendas VISADA Tipo Intervención(14-17)"
            ' Unlike count, sum yields NULL when no row matches. In that case the value placed in
            ' F is DBNull rather than 0, and the same holds for the sum on the next row.
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' Adds up the Contador values logged in the period, rather than counting log rows, so
            ' one log row can contribute any amount.
            sqltexto = "select sum(Contador) from log_numVisados where Fecha >= @FechaIni and Fecha <= @FechaFin"

            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Nº de documentos (PDF) visados / registrados"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' Only movements whose mov_denominacion equals this exact text, accent included, are
            ' counted; whether case matters depends on the column's collation.
            sqltexto = "select count(clave) from Contrato_Movimientos where mov_fecha >= @FechaIni and mov_fecha <= @FechaFin and mov_denominacion = 'ACTA DE APROBACIÓN'"
            cm = New SqlCommand(sqltexto, cn)
            ' Like every other query, it takes the whole days set above, and all bounds are
            ' inclusive at both ends.
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value.Date)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Actas de aprobación visadas / Libro de incidencias"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' Counts LibroOrdenes entries by their own date column lofecha, independently of any
            ' contract dates.
            sqltexto = "select count(locodigo) from LibroOrdenes where lofecha >= @FechaIni and lofecha <= @FechaFin"
            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Nº Libros de obra"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' Counts contracts by FechaCertificado alone, regardless of their cEstadoDigital, so
            ' these contracts may also appear in any state row above.
            sqltexto = "select count(NContrato) from contratos where FechaCertificado >= @FechaIni and FechaCertificado <= @FechaFin"
            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  CFO"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' The COAAT and Agencia registers live in separate tables, and each is counted on its
            ' own row; entry and exit rows each use their own table's date column.
            sqltexto = "select count(RENumeroEntrada) from Registro_Entradas where REFechaEntrada >= @FechaIni and REFechaEntrada <= @FechaFin"
            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Nº Registros de entrada - COAAT"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' Same query as the row above, but against the Agencia entry table, so the two entry
            ' figures never share rows.
            sqltexto = "select count(RENumeroEntrada) from Registro_Entradas_Agencia where REFechaEntrada >= @FechaIni and REFechaEntrada <= @FechaFin"
            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Nº Registros de entrada - Agencia"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' Exit registers are counted by RSFechaSalida, in the same two-table split as the
            ' entry registers.
            sqltexto = "select count(RSNumeroSalida) from Registro_Salidas where RSFechaSalida >= @FechaIni and RSFechaSalida <= @FechaFin"
            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Nº Registros de salida - COAAT"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing

            sqltexto = "select count(RSNumeroSalida) from Registro_Salidas_Agencia where RSFechaSalida >= @FechaIni and RSFechaSalida <= @FechaFin"
            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Nº Registros de salida - Agencia"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' Altas need the member to be in Situacion 'Alta' now. A member who joined and left
            ' within the period is therefore counted only under bajas, not here.
            sqltexto = "select count(CColegiado) from COLEGIADOS where FechaColegiado >= @FechaIni and FechaColegiado <= @FechaFin and Situacion = 'Alta' and (Acreditado = 'Residente' or Acreditado = 'No residente')"
            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Altas colegiados"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' Bajas match on FechaBaja and the current Situacion 'Baja'. A member who left and
            ' rejoined later has Situacion 'Alta' again, and is then missing from this row.
            sqltexto = "select count(CColegiado) from COLEGIADOS where FechaBaja >= @FechaIni and FechaBaja <= @FechaFin and Situacion = 'Baja' and (Acreditado = 'Residente' or Acreditado = 'No residente')"
            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Bajas colegiados"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' Acreditado holds a single value per member. A member counted here, with
            ' 'Acreditado', can never also appear in the Residente/No residente rows above.
            sqltexto = "select count(CColegiado) from COLEGIADOS where FechaColegiado >= @FechaIni and FechaColegiado <= @FechaFin and Situacion = 'Alta' and Acreditado = 'Acreditado'"
            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Altas colegiados acreditados"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing

            sqltexto = "select count(CColegiado) from COLEGIADOS where FechaBaja >= @FechaIni and FechaBaja <= @FechaFin and Situacion = 'Baja' and Acreditado = 'Acreditado'"
            cm = New SqlCommand(sqltexto, cn)
            cm.Parameters.AddWithValue("@FechaIni", dtpMovIni.Value)
            cm.Parameters.AddWithValue("@FechaFin", dtpMovFin.Value)
            dt = New DataTable
            dt.Load(cm.ExecuteReader)
            Fila = Fila + 1
            hoja.Range("B" & Fila & ":E" & Fila).Merge()
            hoja.Cell("B" & Fila).Value = "  Bajas colegiados acreditados"
            hoja.Cell("F" & Fila).Value = dt.Rows(0).Item(0)
            dt = Nothing

            ' Formato de la tabla
            hoja.Range("B4:E" & Fila).Style.Font.Bold = True                        ' Letras Negrita
            ' After the 31 figures, Fila is 34, so these ranges cover rows 4 to 34. The ranges are
            ' built from Fila, so adding or removing a query block moves the table's bottom edge
            ' without editing them.
            hoja.Range("B4:E" & Fila).Style.Border.OutsideBorder = XLBorderStyleValues.Thin    ' LOS 4 LADOS BORDE
            hoja.Range("B4:E" & Fila).Style.Border.InsideBorder = XLBorderStyleValues.Thin    ' LOS 4 LADOS DE CADA CELDA

            ' Column F gets its own border grid and stays out of the bold range, so the numbers
            ' appear in normal weight beside the bold labels.
            hoja.Range("F4:F" & Fila).Style.Border.OutsideBorder = XLBorderStyleValues.Thin    ' LOS 4 LADOS BORDE
            hoja.Range("F4:F" & Fila).Style.Border.InsideBorder = XLBorderStyleValues.Thin    ' LOS 4 LADOS DE CADA CELDA

            '------------------------------------------------------------------
            '--------------- GUARDO Y MUESTRO LA TABLA DE SALIDA --------------
            '------------------------------------------------------------------

            Ficherosalida = funcionesGenerales.NuevoFicheroTemporal("xlsx")
            ' The file must be fully written before Process.Start hands its path to the shell,
            ' which opens it with whatever program is registered for .xlsx files.
            libro.SaveAs(Ficherosalida)
            System.Diagnostics.Process.Start(Ficherosalida)
        Catch ex As Exception
            ' Any exception from a query, a picker assignment, the save or the opening ends the
            ' report here: its message is shown, then logged with a fixed code. A failure before
            ' SaveAs leaves no file behind, and the pickers keep their normalised values.
            MsgBox(ex.Message)
            AlmacenarERROR("Incidencia-284", ex.Message, "Flistadosentrefechas-F_Movimientos_Colegiales", False)
        End Try

        ' Runs on both the success path and the error path, because it sits outside the Try block.
        Me.Cursor = Cursors.Default
    End Sub
#End Region
#End Region

End Class

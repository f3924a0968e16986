Imports System.Data.SqlClient

Partial Public Class econ_libro_facturas_emitidas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Libro de facturas emitidas de la empresa elegida entre las dos fechas: una línea por
    ''' factura de cada tabla de facturación del ejercicio (_adm_facturaciontablas), con base,
    ''' IVA, IRPF y total, en la hoja "libro_facturas" de una copia de la plantilla
    ''' libro_facturas_emitidas.xls.
    ''' </summary>
    Private Sub imprimirlistado()
        ' The wait cursor is set before the Try, so the reset at the end runs after both the
        ' normal path and the outer Catch. Errors caught for a single table never leave the loop.
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        Try
            ' Both dates must be exactly a two-digit day, a two-digit month and a four-digit year,
            ' for example "05/03/2024". Any other text throws a FormatException before Excel is
            ' started, and the outer Catch reports it.
            Dim fechaincioDate As Date = DateTime.ParseExact(finicio.Text, "dd/MM/yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            Dim fechafinDate As Date = DateTime.ParseExact(ffin.Text, "dd/MM/yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            Dim Empresa As String = cmbEmpresa.Text
            ' Only this accented label is rewritten, so the table lookup filters by "FUNDACION".
            ' The header written at row 4 still shows the text exactly as chosen in the combo.
            If Empresa = "FUNDACIÓN" Then Empresa = "FUNDACION"

            ' Workbooks.Add with the copied path creates a new workbook based on that copy. The
            ' sheet on the next lines must exist under this exact name, or the line throws.
            Dim lcxlsx As String = funcionesGenerales.CopiaPlantilla(variables.G_PathReportsNET & "libro_facturas_emitidas.xls", "xls")
            Dim xapp As Object = CreateObject("Excel.Application")
            Dim libro As Object = xapp.Workbooks.add(lcxlsx)
            Dim hoja As Object = xapp.Worksheets("libro_facturas")
            xapp.Visible = False

            hoja.Cells(4, 2) = cmbEmpresa.Text
            hoja.Cells(5, 2) = fechaincioDate
            hoja.Cells(6, 2) = fechafinDate
            ' Row 8 holds the column titles. Each invoice increments Fila before it writes, so the
            ' first invoice lands on row 9.
            Dim Fila As Integer = 8
            hoja.Cells(Fila, 1) = "Serie"
            hoja.Cells(Fila, 2) = "Nº Factura"
            hoja.Cells(Fila, 3) = "Fecha"
            hoja.Cells(Fila, 4) = "Nombre"
            hoja.Cells(Fila, 5) = "NIF"
            hoja.Cells(Fila, 6) = "Base"
            hoja.Cells(Fila, 7) = "IVA"
            hoja.Cells(Fila, 8) = "IRPF"
            hoja.Cells(Fila, 9) = "Total"

            Dim cmdTablas As New SqlCommand("SELECT tablafacturasreal, tablafacturasmostrar FROM _adm_facturaciontablas WHERE empresa=@empresa AND ejercicio=@ejercicio ORDER BY tablafacturasmostrar", cn)
            cmdTablas.Parameters.AddWithValue("@empresa", Empresa)
            ' The ejercicio comes only from the start date, so a range that runs into the next
            ' year still reads only the first year's tables.
            cmdTablas.Parameters.AddWithValue("@ejercicio", fechaincioDate.Year)
            Dim Tablas As New DataTable
            ' Load reads every table name into memory, so this reader is finished before the
            ' per-table queries reuse cn.
            Tablas.Load(cmdTablas.ExecuteReader())

            Dim TotBase, TotIVA, TotIRPF As Double
            For Each Tabla As DataRow In Tablas.Rows
                Dim sTabla As String = Tabla("tablafacturasreal")
                ' The prefix test runs on the upper-cased name, so a mixed-case name with either
                ' prefix is skipped as well.
                If sTabla.ToUpper.StartsWith("FACTLIQUIDACION") Or sTabla.ToUpper.StartsWith("FACTVISADOSPROPIETARIOS") Then Continue For
                ' A table name cannot be a parameter, so it is joined into the text from the value
                ' read from _adm_facturaciontablas. Grouping by NumFact turns the lines of one
                ' invoice into one row, and the quotas are worked out per line before they are
                ' summed. For example, lines of 100 at 21% and 50 at 10% give Base 150 and
                ' CuotaIVA 26.
                Dim sql As String = "SELECT f.NumFact, MIN(f.Fecha) AS Fecha, MAX(f.CodColegiado) AS CodColegiado, MAX(f.FVCCliente) AS FVCCliente," &
                    " SUM(f.Importe) AS Base, SUM(f.Importe * f.iva / 100) AS CuotaIVA, SUM(f.Importe * f.irpf / 100) AS CuotaIRPF" &
                    " FROM " & sTabla & " AS f WHERE f.Fecha >= @desde AND f.Fecha < @hasta" &
                    " GROUP BY f.NumFact ORDER BY f.NumFact"
                Dim cmd As New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@desde", fechaincioDate)
                ' The upper bound is the day after ffin, used with a strict "<", so every time on
                ' the last day is included. For example, ffin 31/03 gives Fecha < 01/04.
                cmd.Parameters.AddWithValue("@hasta", fechafinDate.AddDays(1))
                Dim Facturas As New DataTable
                ' If the query on one table fails, it is logged with the table name and skipped,
                ' and the remaining tables are still listed.
                Try
                    Facturas.Load(cmd.ExecuteReader())
                Catch ex As Exception
                    AlmacenarERROR("Incidencia-372", sTabla & " " & ex.Message, "econ_libro_facturas_emitidas", False)
                    Continue For
                End Try
                For Each Factura As DataRow In Facturas.Rows
                    Dim Agente As New SqlCommand
                    Agente.Connection = cn
                    ' A non-zero FVCCliente sends the lookup to clientes. A null or zero value
                    ' falls back to colegiados by CodColegiado, and a null code is searched as 0.
                    If Not IsDBNull(Factura("FVCCliente")) AndAlso Val(Factura("FVCCliente")) <> 0 Then
                        Agente.CommandText = "SELECT nombre, dni FROM clientes WHERE ccliente=@codigo"
                        Agente.Parameters.AddWithValue("@codigo", Factura("FVCCliente"))
                    Else
                        Agente.CommandText = "SELECT nombre, dni FROM colegiados WHERE ccolegiado=@codigo"
                        Agente.Parameters.AddWithValue("@codigo", IIf(IsDBNull(Factura("CodColegiado")), 0, Factura("CodColegiado")))
                    End If
                    Dim Datos As New DataTable
                    Datos.Load(Agente.ExecuteReader())
                    ' Null sums count as 0. Base stays unrounded while IVA and IRPF are rounded to
                    ' cents, and Total is Base + IVA − IRPF. For example, 150, 26 and 15 give 161.
                    Dim Base As Double = IIf(IsDBNull(Factura("Base")), 0, Factura("Base"))
                    Dim IVA As Double = Math.Round(IIf(IsDBNull(Factura("CuotaIVA")), 0, Factura("CuotaIVA")), 2)
                    Dim IRPF As Double = Math.Round(IIf(IsDBNull(Factura("CuotaIRPF")), 0, Factura("CuotaIRPF")), 2)
                    Fila += 1
                    hoja.Cells(Fila, 1) = "" & Tabla("tablafacturasmostrar").ToString
                    hoja.Cells(Fila, 2) = Factura("NumFact")
                    hoja.Cells(Fila, 3) = Factura("Fecha")
                    ' When no client or colegiado matches, Nombre and NIF are left empty, but the
                    ' amounts are still written.
                    If Datos.Rows.Count > 0 Then
                        hoja.Cells(Fila, 4) = "" & Datos.Rows(0)("nombre").ToString
                        hoja.Cells(Fila, 5) = "" & Datos.Rows(0)("dni").ToString
                    End If
                    hoja.Cells(Fila, 6) = Base
                    hoja.Cells(Fila, 7) = IVA
                    hoja.Cells(Fila, 8) = IRPF
                    hoja.Cells(Fila, 9) = Base + IVA - IRPF
                    ' The grand totals add the rounded quotas, so they agree with the sums of the
                    ' IVA and IRPF columns as written.
                    TotBase += Base : TotIVA += IVA : TotIRPF += IRPF
                Next
            Next
            ' Adding 2 leaves one empty row between the last invoice and the totals row.
            Fila += 2
            hoja.Cells(Fila, 5) = "TOTALES"
            hoja.Cells(Fila, 6) = TotBase
            hoja.Cells(Fila, 7) = TotIVA
            hoja.Cells(Fila, 8) = TotIRPF
            ' The grand total uses the same Base + IVA − IRPF formula as each row.
            hoja.Cells(Fila, 9) = TotBase + TotIVA - TotIRPF

            ' Excel is made visible only after every row is written. The workbook is left unsaved
            ' for the user.
            xapp.Visible = True
        Catch ex As Exception
            ' Any failure outside the per-table queries ends the listing here with a message and a
            ' log entry under the same key as the per-table errors. Examples are an unparsable
            ' date, a missing sheet or a failed agent lookup.
            MsgBox("No puede generarse el listado: " & ex.Message)
            AlmacenarERROR("Incidencia-372", ex.Message, "econ_libro_facturas_emitidas - imprimirlistado", False)
        End Try
        Me.Cursor = Windows.Forms.Cursors.Default
    End Sub

End Class

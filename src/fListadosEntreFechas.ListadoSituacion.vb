' Builds two Excel reports for the form by driving Excel through late-bound COM. The annual button
' asks for a year and fills a prepared workbook template with one row per month, read from the
' monthly history table. The situation button passes the two picker dates to a routine that
' queries status changes in that range. That routine writes them into a new workbook under a
' header row and saves it before showing Excel. Both reports read through the shared connection
' cn, which must already be open for ExecuteReader, and send failures to AlmacenarERROR.
Imports System.Data.SqlClient

Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class fListadosEntreFechas
    Inherits System.Windows.Forms.Form

    Private Sub CmdMovimientosAnuales_Click(sender As Object, e As EventArgs) Handles CmdMovimientosAnuales.Click
        Try
            Dim strRespuesta As String

            ' The default answer is the server year; cancelling returns an empty string, which
            ' fails IsNumeric and shows the second message.
            strRespuesta = InputBox("Indicar un año", "Listado", Year(G_FechaServidor_S))
            If IsNumeric(strRespuesta) Then
                ' Both bounds are exclusive, so 1980 and 2050 are rejected and 2023 passes; a
                ' numeric entry too large for Integer makes CInt throw, and the Catch logs it.
                If CInt(strRespuesta) > 1980 And CInt(strRespuesta) < 2050 Then
                    GeneraListadoMovimientoColegiados(CInt(strRespuesta))
                Else
                    MsgBox("Año erroneo. No se generará ningún listado.", vbOKOnly + vbExclamation)
                End If
            Else
                MsgBox("No se establecido Año. No se generará ningún listado.", vbOKOnly + vbExclamation, "Estadillo")
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-131", ex.Message, "fListadosEntreFechas - CmdMovimientosAnuales_Click", False)
        End Try
    End Sub

    Private Sub GeneraListadoMovimientoColegiados(ByVal intAnyo As Integer)
        Dim dt As New DataTable
        Dim cmd As SqlCommand
        Dim strPath, strSql As String
        Dim excelApp, ws As Object, excelBook As Object

        Try
            ' Rows are ordered by month, but each row is placed by its own HMCMes value, so a
            ' repeated month would overwrite the earlier one.
            strSql = "SELECT * FROM HISTOMOVIMIENTOCOLEGIADOS " &
                     "WHERE HMCAnyo=" & intAnyo.ToString & " ORDER BY HMCMes"

            cmd = New SqlCommand(strSql, cn)
            dt = New DataTable
            dt.Load(cmd.ExecuteReader)
            dt.TableName = "TABLALECTURA"

            ' With no rows for the year, Excel is never started.
            If dt.Rows.Count > 0 Then

                strPath = G_PathReportsNET & "HistoMovimientoColegiados.xls"
                excelApp = CreateObject("Excel.Application")
                ' The template must exist under G_PathReportsNET; if Open fails, the Catch closes
                ' Excel and logs the error.
                excelBook = excelApp.Workbooks.Open(strPath)
                ' Worksheets on the application refers to the active workbook, which is the
                ' template just opened, so it needs a sheet named Hoja1.
                ws = excelApp.Worksheets("Hoja1")
                excelApp.Visible = False
                ' The requested year goes in row 1, column 10 of the template.
                ws.Cells(1, 10) = intAnyo

                For Each row As DataRow In dt.Rows
                    ' Month n lands in row n + 4, so January fills row 5 and December row 16;
                    ' columns 2 to 16 receive the figures.
                    ws.Cells(row("HMCMes") + 4, 2) = row("HMCSINCUOTA")
                    ws.Cells(row("HMCMes") + 4, 3) = row("HMCRESIDENTES")
                    ws.Cells(row("HMCMes") + 4, 4) = row("HMCNORESIDENTES")
                    ' Column 5 is the residents plus non-residents total, computed here rather
                    ' than by a sheet formula.
                    ws.Cells(row("HMCMes") + 4, 5) = row("HMCRESIDENTES") + row("HMCNORESIDENTES")

                    ws.Cells(row("HMCMes") + 4, 6) = row("HMCsociedades")
                    ws.Cells(row("HMCMes") + 4, 7) = row("HMCAcreditados")

                    ws.Cells(row("HMCMes") + 4, 8) = row("HMCAltasResidentes")
                    ws.Cells(row("HMCMes") + 4, 9) = row("HMCBajasResidentes")

                    ws.Cells(row("HMCMes") + 4, 10) = row("HMCAltasNoResidentes")
                    ws.Cells(row("HMCMes") + 4, 11) = row("HMCBajasNoResidentes")

                    ws.Cells(row("HMCMes") + 4, 12) = row("HMCConMusaat")
                    ws.Cells(row("HMCMes") + 4, 13) = row("HMCSinMusaat")
                    ws.Cells(row("HMCMes") + 4, 14) = row("HMCSociedadesConMusaat")

                    ws.Cells(row("HMCMes") + 4, 15) = row("HMCConPremaat")
                    ws.Cells(row("HMCMes") + 4, 16) = row("HMCSinPremaat")
                Next row
                ' Excel is shown only after every row is written; the filled template is left open
                ' and unsaved for the user.
                excelApp.Visible = True
            Else
                MsgBox("No existen datos para el año solicitado.", vbOKOnly + vbExclamation)
            End If

        Catch ex As Exception
            CerrarExcel(excelApp)
            AlmacenarERROR("Incidencia-XX", ex.Message, "fListadosEntreFechas - GeneraListadoMovimientoColegiados", False)
        End Try
    End Sub

    Private Sub CmdListadoSituacion_Click(sender As Object, e As EventArgs) Handles CmdListadoSituacion.Click
        ' Both dates are passed as dates, so SQL Server compares them with fechacambio whatever
        ' its date format.
        imprimir_ListadoSituacion(DtpFini.Value.Date, DtpFfin.Value.Date)
    End Sub
    Private Sub imprimir_ListadoSituacion(vFechaIni As Date, vFechaFin As Date)
        Dim i As Integer = 0
        Dim strOrdenHasta As String
        Try
            Dim excelApp As Object = CreateObject("Excel.Application")
            Dim Libro As Object = excelApp.Workbooks.Add()
            Dim Hoja As Object = Libro.ActiveSheet

            Hoja.Cells(1, 1) = "LISTADO CAMBIOS SITUACIÓN"

            Hoja.Cells(2, 1) = "FECHA CAMBIO"
            Hoja.Cells(2, 2) = "COD.COLEGIADO"
            Hoja.Cells(2, 3) = "NOMBRE"
            Hoja.Cells(2, 4) = "DIRECCIÓN"

            Hoja.Cells(2, 5) = "CP"
            Hoja.Cells(2, 6) = "POBLACIÓN"
            Hoja.Cells(2, 7) = "PROVINCIA"

            Hoja.Cells(2, 8) = "ESTADO"
            Hoja.Cells(2, 9) = "SITUACIÓN"
            Hoja.Cells(2, 10) = "CATEGORÍA"

            Hoja.Cells(2, 11) = "TIPO PROFESIONAL"

            Hoja.Cells(2, 12) = "CAMBIO DIRECCIÓN"

            Hoja.Cells(2, 13) = "OBSERVACIONES"

            Dim vSql As String
            Dim dt As New DataTable
            ' The select list order matters: position 11 (zero-based) is cambiodireccion, which
            ' the copy loop treats specially.
            vSql = "SELECT fechacambio,ccolegiadooficial,nombre,direccion,cp,poblacion,provincia,estado,colegiado_movcolegiado.situacion,categoria,tipoprofesional,cambiodireccion,colegiado_movcolegiado.observaciones" &
                " FROM colegiados, colegiado_movcolegiado WHERE colegiados.ccolegiado=colegiado_movcolegiado.ccolegiado AND fechacambio BETWEEN @FechaIni AND @FechaFin" &
                " ORDER BY fechacambio"
            Dim cmd = New SqlCommand(vSql, cn)
            ' BETWEEN is inclusive, and both values carry midnight from .Date, so if fechacambio
            ' holds a time, changes later on the end day fall outside the range.
            cmd.Parameters.AddWithValue("@FechaIni", vFechaIni)
            cmd.Parameters.AddWithValue("@FechaFin", vFechaFin)
            dt.Load(cmd.ExecuteReader)

            Dim vDestR As Integer = 3
            For Each miRow As DataRow In dt.Rows
                If vDestR = 3 Then
                    ' The column count is taken from the first row only; with 13 selected columns
                    ' i becomes 12. With no rows, i stays 0.
                    i = miRow.Table.Columns.Count - 1
                End If
                For f = 0 To i
                    ' A cambiodireccion value of "1" is shown as SI; any other value or a null
                    ' leaves the cell empty.
                    If f = 11 Then
                        If Not IsDBNull(miRow.Item(f)) Then
                            If miRow.Item(f) = "1" Then
                                Hoja.Cells(vDestR, f + 1).value = "SI"
                            End If
                        End If
                    Else
                        Hoja.Cells(vDestR, f + 1).Value = miRow.Item(f)
                    End If
                Next
                vDestR = vDestR + 1
            Next

            ' i is the last zero-based column, so 12 gives "M", the letter of the thirteenth
            ' column; with no rows it gives "A", and past 26 columns Mid returns empty and "Z" is
            ' used.
            strOrdenHasta = Mid("ABCDEFGHIJKLMNOPQRSTUVWXYZ", i + 1, 1)
            If strOrdenHasta = "" Then strOrdenHasta = "Z"

            Dim AExcel = Hoja.Range("A2", strOrdenHasta & "2")

            Hoja.Cells.EntireColumn.AutoFit()

            Hoja.Range("A2", strOrdenHasta & "2").Font.Bold = True
            Hoja.Range("A1", strOrdenHasta & "1").Font.Bold = True
            Hoja.Range("A1", strOrdenHasta & "1").Font.Size = 14

            ' Alerts are turned off so SaveAs overwrites an earlier ListadoCambiosSituacion.xlsx
            ' without prompting.
            excelApp.Application.DisplayAlerts = False
            ' The file name is fixed, so each run replaces the previous listing;
            ' G_HistoricosDiscos is concatenated directly and needs its own trailing separator.
            Libro.SaveAs(G_HistoricosDiscos + "ListadoCambiosSituacion.xlsx", ConflictResolution:=Microsoft.Office.Interop.Excel.XlSaveConflictResolution.xlLocalSessionChanges)
            excelApp.Visible = True
            ' Only the references are dropped; the visible Excel instance stays open for the user.
            Libro = Nothing
            excelApp = Nothing

        Catch ex As Exception
            AlmacenarERROR("Incidencia-XX", "Error generando Excel: " & Err.Description, "imprimir_ListadoSituacion", False)
            MsgBox("No se puede generar el informe en Excel")
        End Try
    End Sub

End Class

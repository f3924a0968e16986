Imports System.Data.SqlClient
Partial Public Class fListadosEntreFechas
    Inherits Form


    ''' <summary>
    ''' Fills a copy of the movimientosAltasBajas.xls template with the summary, admissions,
    ''' departures and address changes for the period. It reads through the shared connection cn.
    ''' Totals come from HISTOMOVIMIENTOCOLEGIADOS by year and month, and the detail lists come from
    ''' COLEGIADOS and Colegiado_MovColegiado by date range.
    ''' </summary>
    Private Sub MovimientosColegiados(vFechaIni As String, vFechaFin As String, vAnyo As Integer, vMes As Integer)
        Dim dTabla As New DataTable
        Dim vEntrada As Integer
        Dim vResiEntrada As Integer
        Dim vNoResiEntrada As Integer
        Dim vSalidas As Integer
        Dim vResiSalida As Integer
        Dim vNoResiSalida As Integer
        Dim vAltas As Integer
        Dim vAltasResi As Integer
        Dim vAltasNoResi As Integer
        vEntrada = 0
        vResiEntrada = 0
        vNoResiEntrada = 0
        vSalidas = 0
        vResiSalida = 0
        vNoResiSalida = 0
        vAltas = 0
        vAltasResi = 0
        vAltasNoResi = 0
        Dim cm As SqlCommand
        Dim iContador As Integer
        Dim vColumna As Integer
        Dim vMotivo As String = ""
        Dim ObjetoExcel As Object = Nothing

        Try

            Dim vSQL As String
            Dim vFichero As String

            ' Workbooks.add with a file path opens a new workbook based on that template, so the
            ' template file itself is not modified when cells are written.
            vFichero = G_PathReportsNET & "movimientosAltasBajas.xls"
            ObjetoExcel = CreateObject("Excel.Application")
            Dim Libro = ObjetoExcel.Workbooks.add(vFichero)

            Dim pagina
            pagina = ObjetoExcel.Worksheets("resumen")
            ' Excel stays hidden while every sheet is filled and is only shown at the end, after
            ' all four sheets succeed.
            ObjetoExcel.Visible = False
            pagina.Cells(1, 1) = "MOVIMIENTOS DE ALTAS Y BAJAS DE C.O.A.A.T. " & UCase(G_ProvinciaColegio)
            pagina.Cells(2, 1) = "Desde la fecha " & vFechaIni & " hasta la fecha " & vFechaFin

            Dim AnyoInicial As Integer
            Dim AnyoEntrada As Integer
            Dim MesInicial As Integer
            Dim MesEntrada As Integer
            ' The opening figures belong to the month before vMes, so January wraps to the
            ' previous year. For example, vMes=1 gives month 12 of vAnyo-1, and vMes=5 gives month
            ' 4 of the same vAnyo.
            If vMes = 1 Then
                MesInicial = 12
                AnyoInicial = vAnyo - 1
            Else
                MesInicial = vMes - 1
                AnyoInicial = vAnyo
            End If


            ' Previous month's stored totals go into row 10 as the opening balance. If several
            ' rows match, each overwrites the same cells and the last one read remains. If none
            ' match, row 10 keeps whatever the template holds.
            vSQL = "SELECT * FROM HISTOMOVIMIENTOCOLEGIADOS WHERE HMCAnyo=" & AnyoInicial & " AND HMCMes=" & MesInicial
            cm = New SqlCommand(vSQL, cn)
            dTabla = New DataTable
            dTabla.Load(cm.ExecuteReader)
            dTabla.TableName = "TABLALECTURA"
            If dTabla.Rows.Count > 0 Then
                For Each Dr As DataRow In dTabla.Rows
                    ' Column 4 is the sum of the two groups, and columns 5 and 6 hold residents
                    ' and non-residents separately.
                    pagina.Cells(10, 4) = Dr("HMCResidentes") + Dr("HMCNoResidentes")
                    pagina.Cells(10, 5) = Dr("HMCResidentes")
                    pagina.Cells(10, 6) = Dr("HMCNoResidentes")
                Next
            End If
            dTabla = Nothing
            cm = Nothing


            ' The current month's record supplies the closing balance (row 15), admissions (row
            ' 11) and departures (row 12). These use the same three-column layout as the opening
            ' row.
            vSQL = "SELECT * FROM HISTOMOVIMIENTOCOLEGIADOS WHERE HMCAnyo=" & vAnyo & " AND HMCMes=" & vMes
            cm = New SqlCommand(vSQL, cn)
            dTabla = New DataTable
            dTabla.Load(cm.ExecuteReader)
            dTabla.TableName = "TABLALECTURA"
            If dTabla.Rows.Count > 0 Then
                For Each Dr As DataRow In dTabla.Rows
                    pagina.Cells(15, 4) = Dr("HMCResidentes") + Dr("HMCNoResidentes")
                    pagina.Cells(15, 5) = Dr("HMCResidentes")
                    pagina.Cells(15, 6) = Dr("HMCNoResidentes")

                    pagina.Cells(11, 4) = Dr("HMCALTASResidentes") + Dr("HMCALTASnoResidentes")
                    pagina.Cells(11, 5) = Dr("HMCALTASResidentes")
                    pagina.Cells(11, 6) = Dr("HMCALTASnoResidentes")

                    pagina.Cells(12, 4) = Dr("HMCBAJASResidentes") + Dr("HMCBAJASNOResidentes")
                    pagina.Cells(12, 5) = Dr("HMCBAJASResidentes")
                    pagina.Cells(12, 6) = Dr("HMCBAJASNOResidentes")
                Next
            End If
            dTabla = Nothing
            cm = Nothing


            ' pagina de ALTAS
            pagina = ObjetoExcel.Worksheets("altas")
            pagina.Cells(2, 1) = "Desde la fecha " & vFechaIni & " hasta la fecha " & vFechaFin

            ' vFechaIni and vFechaFin are pasted into the SQL text as they are, so the caller must
            ' pass them already in a form SQL Server reads as a date literal.
            vSQL = "SELECT * FROM COLEGIADOS WHERE (acreditado='Residente' OR acreditado='No Residente') " _
            & " AND FechaColegiado >=" & vFechaIni & " AND FechaColegiado<=" & vFechaFin
            cm = New SqlCommand(vSQL, cn)
            dTabla = New DataTable
            dTabla.Load(cm.ExecuteReader)
            dTabla.TableName = "TABLALECTURA"
            ' Data rows start at sheet row 8 (iContador+7), below the header row 7, and iContador
            ' counts written rows plus one.
            iContador = 1
            If dTabla.Rows.Count > 0 Then
                For Each Dr As DataRow In dTabla.Rows
                    pagina.Cells(iContador + 7, 1) = Dr("NumConsejo")
                    pagina.Cells(iContador + 7, 2) = Dr("CColegiadoOficial")
                    pagina.Cells(iContador + 7, 3) = Dr("FechaColegiado")
                    pagina.Cells(iContador + 7, 4) = Dr("Nombre")
                    pagina.Cells(iContador + 7, 5) = Dr("DNI")
                    pagina.Cells(iContador + 7, 6) = Dr("procedencia")
                    pagina.Cells(iContador + 7, 7) = Dr("Acreditado")
                    pagina.Cells(iContador + 7, 8) = Dr("Direccion")
                    pagina.Cells(iContador + 7, 9) = Dr("Poblacion")
                    pagina.Cells(iContador + 7, 10) = Dr("Provincia")
                    pagina.Cells(iContador + 7, 11) = Dr("CP")
                    ' The header cell for column 12 is rewritten on every row, which gives the
                    ' same result as writing it once.
                    pagina.Cells(7, 12) = "Titulaciones"
                    pagina.Cells(iContador + 7, 12) = f_TitulacionColegiado(Dr("ccolegiado"), False)
                    Dim vEscuela As String = ""
                    Dim fecha As String = ""
                    Dim vCelda As Integer
                    vCelda = 13
                    ' Only non-null values among escuela01 to escuela09 are written, packed into
                    ' consecutive columns from 13. Each used column gets a "Universidad" header in
                    ' row 7.
                    For i = 1 To 9
                        If Not IsDBNull(Dr("escuela0" & i)) Then
                            pagina.Cells(iContador + 7, vCelda) = Dr("escuela0" & i)
                            pagina.Cells(7, vCelda) = "Universidad"
                            vCelda = vCelda + 1
                        End If
                    Next

                    ' Takes the observations of the most recent ALTA movement for this member,
                    ' ordered by FECHACAMBIO descending.
                    vEscuela = LanzarSQL_String("Select TOP(1) observaciones from [Colegiado_MovColegiado] where ccolegiado=" & Dr("ccolegiado") & " and estado='ALTA' ORDER BY FECHACAMBIO DESC", "cn")
                    ' The note goes just after the last school column but never before column 14.
                    ' With no schools vCelda is 13, so it lands in 14. With three schools vCelda
                    ' is 16, so it lands in 16. When the lookup returns the text "NULL", CausaBaja
                    ' is written instead.
                    If vEscuela <> "NULL" Then pagina.Cells(iContador + 7, Math.Max(vCelda, 14)) = vEscuela Else pagina.Cells(iContador + 7, Math.Max(vCelda, 14)) = Dr("CausaBaja")

                    iContador = iContador + 1
                    ' Counting compares the upper-cased value, so "Residente" and "RESIDENTE" both
                    ' count as residents.
                    If UCase(Dr("Acreditado")) = "RESIDENTE" Then
                        vResiEntrada = vResiEntrada + 1
                    End If
                    If UCase(Dr("Acreditado")) = "NO RESIDENTE" Then
                        vNoResiEntrada = vNoResiEntrada + 1
                    End If
                Next
            End If
            ' Because iContador started at 1, subtracting 1 yields the number of admission rows
            ' written, which is 0 when the query returns nothing.
            vEntrada = iContador - 1
            dTabla = Nothing
            cm = Nothing

            ' pagina de BAJAS
            pagina = ObjetoExcel.Worksheets("bajas")
            pagina.Cells(2, 1) = "Desde la fecha " & vFechaIni & " hasta la fecha " & vFechaFin
            ' Departures use the same date-literal requirement as admissions, but filter on
            ' FechaBaja instead of FechaColegiado.
            vSQL = "SELECT * FROM COLEGIADOS WHERE (acreditado='Residente' OR acreditado='No Residente') " _
            & " AND FechaBaja >=" & vFechaIni & " AND FechaBaja<=" & vFechaFin
            cm = New SqlCommand(vSQL, cn)
            dTabla = New DataTable
            dTabla.Load(cm.ExecuteReader)
            dTabla.TableName = "TABLALECTURA"
            iContador = 1
            If dTabla.Rows.Count > 0 Then
                For Each Dr As DataRow In dTabla.Rows
                    pagina.Cells(iContador + 7, 1) = Dr("NumConsejo")
                    pagina.Cells(iContador + 7, 2) = Dr("CColegiadoOficial")
                    pagina.Cells(iContador + 7, 3) = Dr("FechabAJA")
                    pagina.Cells(iContador + 7, 4) = Dr("Nombre")
                    pagina.Cells(iContador + 7, 5) = Dr("DNI")
                    ' Column 6 is skipped here because it receives the departure reason below.
                    pagina.Cells(iContador + 7, 7) = Dr("Acreditado")
                    pagina.Cells(iContador + 7, 8) = Dr("Direccion")
                    pagina.Cells(iContador + 7, 9) = Dr("Poblacion")
                    pagina.Cells(iContador + 7, 10) = Dr("Provincia")
                    pagina.Cells(iContador + 7, 11) = Dr("CP")
                    ' The reason is the observations of the latest BAJA movement. If the lookup
                    ' returns the text "NULL", the row falls back to CausaBaja from COLEGIADOS.
                    vMotivo = LanzarSQL_String("Select  TOP(1)  observaciones from [Colegiado_MovColegiado] where ccolegiado=" & Dr("ccolegiado") & " and estado='BAJA' ORDER BY FECHACAMBIO DESC", "cn")
                    If vMotivo <> "NULL" Then pagina.Cells(iContador + 7, 6) = vMotivo Else pagina.Cells(iContador + 7, 6) = Dr("CausaBaja")

                    iContador = iContador + 1
                    If UCase(Dr("Acreditado")) = "RESIDENTE" Then
                        vResiSalida = vResiSalida + 1
                    End If
                    If UCase(Dr("Acreditado")) = "NO RESIDENTE" Then
                        vNoResiSalida = vNoResiSalida + 1
                    End If
                Next
            End If
            ' Like vEntrada, this equals the number of departure rows written.
            vSalidas = iContador - 1
            dTabla = Nothing
            cm = Nothing

            ' pagina de direcciones
            pagina = ObjetoExcel.Worksheets("direccion")
            pagina.Cells(2, 1) = "Desde la fecha " & vFechaIni & " hasta la fecha " & vFechaFin
            ' The join yields one row per address-change movement, so a member whose address
            ' changed twice in the range appears twice, each time with the current address from
            ' COLEGIADOS.
            vSQL = "SELECT numconsejo,CColegiadoOficial,nombre,dni,direccion,Poblacion,Provincia,cp" _
            & " FROM COLEGIADOS as C, COLEGIADO_MOVCOLEGIADO as M" _
            & " WHERE C.ccolegiado=M.ccolegiado and m.cambiodireccion=1 " _
            & " AND M.Fechacambio >=" & vFechaIni & " AND M.Fechacambio<=" & vFechaFin
            cm = New SqlCommand(vSQL, cn)
            dTabla = New DataTable
            dTabla.Load(cm.ExecuteReader)
            dTabla.TableName = "TABLALECTURA"
            iContador = 1
            If dTabla.Rows.Count > 0 Then
                For Each Dr As DataRow In dTabla.Rows
                    pagina.Cells(iContador + 7, 1) = Dr("NumConsejo")
                    pagina.Cells(iContador + 7, 2) = Dr("CColegiadoOficial")
                    pagina.Cells(iContador + 7, 3) = Dr("Nombre")
                    pagina.Cells(iContador + 7, 4) = Dr("DNI")
                    pagina.Cells(iContador + 7, 5) = Dr("Direccion")
                    pagina.Cells(iContador + 7, 6) = Dr("Poblacion")
                    pagina.Cells(iContador + 7, 7) = Dr("Provincia")
                    pagina.Cells(iContador + 7, 8) = Dr("CP")

                    iContador = iContador + 1
                Next
            End If
            dTabla = Nothing
            cm = Nothing

            ' The finished workbook is only shown here and is left open and unsaved for the user.
            ObjetoExcel.Visible = True
        Catch ex As Exception
            ' Any exception in any step is logged under this code and the Excel instance is
            ' closed. Sheets filled before the failure are therefore not shown.
            AlmacenarERROR("Incidencia-130", ex.Message, "fListadosEntreFechas- movimientoscolegiados", False)
            CerrarExcel(ObjetoExcel)
        End Try

    End Sub


End Class

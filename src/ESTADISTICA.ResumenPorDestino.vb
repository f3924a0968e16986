' Builds a per-destination summary of works grouped by municipality or locality and writes it into
' a copy of an Excel template, with subtotals per group and a grand total. Form controls set the
' date column and range, a registry/visa filter, a work-type filter and the grouping column, and
' these pieces are joined into one SQL statement. The result rows, ordered by group, are walked
' once: per-group sums build up in the me_ variables and are written as a subtotal row when the
' group name changes. Each subtotal is then added to the GT_ grand totals. Errors are logged and
' the Excel instance is closed.
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Partial Public Class ESTADISTICA
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Sql As String
        Dim cm As New SqlCommand
        Dim Visado As Boolean
        Dim totalregistros As Long
        Dim vtabla As New DataTable
        Dim vAyuntamiento2 As String = ""
        Dim F_1 As String
        Dim F_2 As String
        Dim fila As Long
        Dim ayuntar As Boolean
        Dim campoF As String
        Dim wWhere As String
        Dim wGroupBy As String
        Dim wOrderBy As String
        ' Visado ends up False if either date fails to parse, and then no query is run and no
        ' workbook is opened; fila 5 is the first data row, below the title cells A1, A2 and the
        ' J4 header.
        Visado = True
        fila = 5

        ' The me_ variables hold the subtotal of the current group, and the GT_ variables add up
        ' every flushed subtotal for the final summary row.
        Dim me_edi As Double = 0
        Dim me_edib As Double = 0
        Dim me_super As Double = 0
        Dim me_numV As Double = 0
        Dim me_presu As Double = 0
        Dim me_edificios As Double = 0
        Dim GT_edi As Double = 0
        Dim GT_edib As Double = 0
        Dim GT_super As Double = 0
        Dim GT_numV As Double = 0
        Dim GT_presu As Double = 0
        Dim GT_edificios As Double = 0


        Dim Resultadot As String
        Dim CampoGrupo As String = "REGISTRO DE VISADOS"
        Dim Campo1 As String
        Dim Campo2 As String
        Dim Campo3 As String
        Dim ayto_g As String
        Dim Add_Sql As String = ""
        Dim xlapp As Object = Nothing
        Try


            ' Counting destinoprincipal per group gives the number of files written to column J,
            ' and each sum feeds one column from D to I.
            Campo1 = "Select  count(destinoprincipal) as totalregistros, destinoprincipal, sum(EdifSobreSuperficie) as sup_sobre_rasante, sum(EdifBajoSuperficie) as sup_bajo_rasante ,  sum(SuperTotal) as Super_Total ,  sum(NEdificios) as Edificios,  sum(nViviendas) as numviviendas,sum(presupuesto)as presupuestoTotal "
            Campo2 = ", ayuntamiento"
            Campo3 = "  from estadistica ,contratos                                       "
            ' Joins the two tables on the contract number and drops rows with no principal
            ' destination before any date or type filter is appended.
            wWhere = "  where NContrato=ENContrato and destinoprincipal is not null       "
            wGroupBy = "  group by destinoprincipal, Ayuntamiento                              "
            wOrderBy = "  order by Ayuntamiento,destinoprincipal                               "

            If IsDate(tFecha1.Text) = True Then
                F_1 = tFecha1.Text
            Else
                Visado = False
                MsgBox("Fecha Inicio no es correcta")
            End If

            If IsDate(tfecha2.Text) = True Then
                F_2 = tfecha2.Text
            Else
                Visado = False
                MsgBox("Fecha Fin no es correcta")
            End If
            ' CheckBox3 is tested after the other two, so when it is checked it replaces
            ' FechaVisado with FechaCertificado as the date column.
            If CheckBox1.Checked = True Or CheckBox2.Checked = True Then
                campoF = "FechaVisado"

            End If
            If CheckBox3.Checked = True Then
                campoF = "FechaCertificado"
                CampoGrupo = "VISADOS CON CERTIFICADO FINAL DE OBRA"

            End If
            ' The extra flag filter applies only when exactly one of CheckBox1 and CheckBox2 is
            ' checked; with both checked Add_Sql stays empty and both kinds are counted.
            If CheckBox1.Checked = True And CheckBox2.Checked = False Then 'Solo Registros
                Add_Sql = " AND cchkRedap='1' AND (Cctp='0' or Cctp is null) "
                CampoGrupo = CampoGrupo & " SOLO REGISTROS"

            End If

            If CheckBox2.Checked = True And CheckBox1.Checked = False Then 'Solo Visado

                Add_Sql = " AND Cctp='1' AND (cchkRedap='0' or cchkRedap is null) "
                CampoGrupo = CampoGrupo & " SOLO VISADOS"

            End If
            ' Both date bounds are inclusive and go in as @F1 and @F2, which are bound when the
            ' command is created.
            wWhere = wWhere & " AND " & campoF & ">=@F1 AND " & campoF & "<=@F2" & Add_Sql

            ' Aliasing municipio as ayuntamiento lets the row loop read the same "Ayuntamiento"
            ' column under either grouping.
            If rdLocalidad.Checked = True Then
                Campo2 = ", municipio as ayuntamiento "
                wGroupBy = "  group by destinoprincipal, municipio                              "
                wOrderBy = "  order by municipio,destinoprincipal                               "
                Resultadot = " LOCALIDADES "
            End If
            If rdMunicipio.Checked = True Then 'ojo cambio cuidado
                Campo2 = ", ayuntamiento "
                wGroupBy = "  group by destinoprincipal, Ayuntamiento                              "
                wOrderBy = "  order by Ayuntamiento,destinoprincipal                               "
                Resultadot = " MUNICIPIOS "


            End If

            ' rd2 and rd3 each restrict TIPOOBRA to a fixed code list and add matching text to the
            ' sheet title.
            If rd2.Checked = True Then
                wWhere = wWhere & " AND (TIPOOBRA IN ('11','12','13'))"
                CampoGrupo = CampoGrupo & " PARA OBRA NUEVA EDIFICACIÓN"
            End If
            If rd3.Checked = True Then
                wWhere = wWhere & " AND (TIPOOBRA IN ('21','22','23','31','32','33','41'))"
                CampoGrupo = CampoGrupo & " PARA AMPLIACIÓN O REFORMA"
            End If

            If Visado = True Then

                ' The pieces must join in this order (select list, group column, tables, filters,
                ' group by, order by), and ordering by the group column first keeps each group's
                ' rows together for the subtotal logic.
                Sql = Campo1 & Campo2 & Campo3 & wWhere & wGroupBy & wOrderBy

                ' Results are written into a copy of the template, and nothing happens if the copy
                ' does not exist.
                Dim pathfEXCEL As String = CopiaPlantilla(G_PathReportsNET & "estadistica_modelo1.xls", "xls")
                If IO.File.Exists(pathfEXCEL) Then
                    Dim tiposDestino As String
                    ' Excel is late bound through CreateObject, and Hoja is the worksheet named
                    ' ESTADISTICA in the opened copy.
                    xlapp = CreateObject("Excel.Application")
                    Dim hojast As Object = xlapp.Workbooks.open(pathfEXCEL)
                    Dim Hoja As Object = xlapp.Worksheets("ESTADISTICA")
                    Hoja.Range("A1").VALUE = "ESTADÍSTICAS PERIODO " & F_1 & " - " & F_2
                    ' With municipality grouping and only visas chosen, this reads "RESUMEN DE
                    ' OBRAS POR MUNICIPIOS REGISTRO DE VISADOS SOLO VISADOS".
                    Hoja.Range("A2").VALUE = "RESUMEN DE OBRAS POR" & Resultadot & CampoGrupo 'Nuevo periodo Feb2013
                    Hoja.Range("J4").VALUE = "Nº de Expedientes"

                    cm = New SqlClient.SqlCommand(Sql, cn)
                    cm.Parameters.AddWithValue("@F1", F_1)
                    cm.Parameters.AddWithValue("@F2", F_2)
                    vtabla.Load(cm.ExecuteReader)

                    For Each Registro_3 As DataRow In vtabla.Rows
                        'Cambio colocado en propedades de la tabla DESTINO PRICIPAL A INT 
                        tiposDestino = Registro_3("destinoprincipal")
                        ' Here totalregistros holds the numeric destination id rather than a
                        ' count; a non-numeric value leaves it at 0, so the row is skipped below.
                        totalregistros = 0
                        If IsNumeric(tiposDestino) Then totalregistros = tiposDestino
                        If Not (IsDBNull(Registro_3("Ayuntamiento"))) Then
                            ayuntar = True
                        Else
                            ayuntar = False
                        End If


                        ' Only rows with a group name and a positive destination id are written or
                        ' summed.
                        If ayuntar = True AndAlso totalregistros > 0 Then
                            ' The group key is trimmed and upper-cased, so names that differ only
                            ' in case or padding stay in one group.
                            ayto_g = UCase(Trim(Registro_3("Ayuntamiento")))

                            ' A change of group, except before the first one, flushes the previous
                            ' subtotal on its own row; for example, group A on rows 5 and 6 puts
                            ' its subtotal on row 7 and group B starts on row 8.
                            If vAyuntamiento2 <> ayto_g AndAlso vAyuntamiento2 <> "" Then
                                'A escribir los Totales
                                Hoja.Range("C" & fila).VALUE = "Total " & vAyuntamiento2 & ":"
                                Hoja.Range("D" & fila).VALUE = me_edi
                                Hoja.Range("E" & fila).VALUE = me_edib
                                Hoja.Range("F" & fila).VALUE = me_super
                                Hoja.Range("G" & fila).VALUE = me_edificios
                                Hoja.Range("H" & fila).VALUE = me_numV
                                Hoja.Range("I" & fila).VALUE = me_presu


                                ' The finished subtotal is folded into the grand totals before
                                ' being reset, so each group is counted once.
                                GT_edi = GT_edi + me_edi
                                GT_edib = GT_edib + me_edib
                                GT_super = GT_super + me_super
                                GT_numV = GT_numV + me_numV
                                GT_presu = GT_presu + me_presu
                                GT_edificios = GT_edificios + me_edificios

                                me_edi = 0
                                me_edib = 0
                                me_super = 0
                                me_numV = 0
                                me_presu = 0
                                me_edificios = 0

                                'tenemos que subir la A en una fila para no reescribir alguna celda.
                                fila = fila + 1
                            End If
                            vAyuntamiento2 = ayto_g

                            ' The numeric id is swapped for its description from vTiposDestino,
                            ' which goes in column C.
                            tiposDestino = LanzarSQL_String("SELECT descripcion FROM [vTiposDestino] where [IdTiposDestinos]='" & totalregistros & "'", "cn")
                            ' Column A gets the group name as stored, not the upper-cased key used
                            ' for comparison.
                            Hoja.Range("A" & fila).VALUE = Registro_3("Ayuntamiento")
                            Hoja.Range("B" & fila).VALUE = totalregistros
                            Hoja.Range("C" & fila).VALUE = tiposDestino
                            Hoja.Range("D" & fila).VALUE = Registro_3("sup_sobre_rasante")
                            ' The cell shows the raw value, but a DBNull adds zero to the
                            ' subtotal.
                            me_edi = me_edi + If(IsDBNull(Registro_3("sup_sobre_rasante")), 0, Registro_3("sup_sobre_rasante"))
                            Hoja.Range("E" & fila).VALUE = Registro_3("sup_bajo_rasante")
                            me_edib = me_edib + If(IsDBNull(Registro_3("sup_bajo_rasante")), 0, Registro_3("sup_bajo_rasante"))
                            Hoja.Range("F" & fila).VALUE = Registro_3("Super_Total")
                            me_super = me_super + If(IsDBNull(Registro_3("Super_Total")), 0, Registro_3("Super_Total"))

                            Hoja.Range("G" & fila).VALUE = Registro_3("Edificios")
                            me_edificios = me_edificios + If(IsDBNull(Registro_3("Edificios")), 0, Registro_3("Edificios"))

                            Hoja.Range("H" & fila).VALUE = Registro_3("numviviendas")
                            me_numV = me_numV + If(IsDBNull(Registro_3("numviviendas")), 0, Registro_3("numviviendas"))

                            Hoja.Range("I" & fila).VALUE = Registro_3("presupuestoTotal")
                            me_presu = me_presu + If(IsDBNull(Registro_3("presupuestoTotal")), 0, Registro_3("presupuestoTotal"))

                            ' Column J gets the per-group count from the query.
                            Hoja.Range("J" & fila).VALUE = Registro_3("totalregistros")
                            fila = fila + 1
                        End If
                    Next
                    vtabla = Nothing
                    cm = Nothing

                    'A escribir los Totales
                    Hoja.Range("C" & fila).VALUE = "Total " & vAyuntamiento2 & ":"
                    Hoja.Range("D" & fila).VALUE = me_edi
                    Hoja.Range("E" & fila).VALUE = me_edib
                    Hoja.Range("F" & fila).VALUE = me_super
                    Hoja.Range("G" & fila).VALUE = me_edificios
                    Hoja.Range("H" & fila).VALUE = me_numV
                    Hoja.Range("I" & fila).VALUE = me_presu


                    ' Leaves two blank rows before the grand total, so a last subtotal on row 12
                    ' puts the summary on row 15.
                    fila = fila + 3
                    GT_edi = GT_edi + me_edi
                    GT_edib = GT_edib + me_edib
                    GT_super = GT_super + me_super
                    GT_numV = GT_numV + me_numV
                    GT_presu = GT_presu + me_presu
                    GT_edificios = GT_edificios + me_edificios

                    Hoja.Range("C" & fila).VALUE = "Total RESUMEN:"
                    Hoja.Range("D" & fila).VALUE = GT_edi
                    Hoja.Range("E" & fila).VALUE = GT_edib
                    Hoja.Range("F" & fila).VALUE = GT_super
                    Hoja.Range("G" & fila).VALUE = GT_edificios
                    Hoja.Range("H" & fila).VALUE = GT_numV
                    Hoja.Range("I" & fila).VALUE = GT_presu

                    ' With alerts off, SaveAs overwrites the copy without a prompt, and the
                    ' workbook is then shown to the user and left open.
                    xlapp.Application.DisplayAlerts = False
                    hojast.SaveAs(pathfEXCEL, ConflictResolution:=Microsoft.Office.Interop.Excel.XlSaveConflictResolution.xlLocalSessionChanges)
                    xlapp.Visible = True
                    hojast = Nothing
                    xlapp = Nothing

                End If
            End If


        Catch ex As Exception

            ' The error is logged under a fixed code, and Excel is closed even if the failure came
            ' before it was created, when xlapp is still Nothing.
            AlmacenarERROR("Incidencia-408", ex.Message, "Estadistica", True)
            CerrarExcel(xlapp)

        End Try

    End Sub

End Class

' Builds a per-locality or per-municipality summary of construction works, grouped by intervention
' type and works type, and writes it into a copy of an Excel template. The form's date boxes,
' check boxes and radio buttons shape a single grouped SQL query over estadistica joined to
' contratos. The rows are read into a DataTable and walked in order, and each valid row becomes
' one sheet row. A subtotal row is written whenever the place name changes, and a grand total row
' closes the sheet. The workbook is then saved and left visible.
Imports System.Data.SqlClient
Imports System.IO

Imports System.Data.OleDb
Imports System
Imports Newtonsoft.Json
Imports System.Deployment

Imports Microsoft.VisualBasic.FileIO

Partial Public Class ESTADISTICA
    Inherits System.Windows.Forms.Form

    Private Sub Resumen_Tipo_Intervencion_Y_Tipo_Obra()
        Dim sDESDEFecha As String
        Dim sHASTAFecha As String
        Dim sTIPOFecha As String
        Dim sUNION_SQL_municipios_o_Localidades As String
        Dim stitulo_municipios_o_Localidades As String
        Dim cm As New SqlCommand
        Dim d As Boolean
        Dim dt As New DataTable
        Dim nOBJETO As Double
        Dim nDOCUMENTO As Double
        Dim sOBJETO_PREPARADO As String
        Dim nFilaActual As Long
        Dim AuxiliarAyuntamiento As Boolean
        Dim UltimoAyuntamiento As String
        Dim sTitulo As String = ""
        ' Validity flag: the date checks clear it, and the query and workbook are skipped unless
        ' it is still True.
        d = True
        ' Sheet row where the first detail line is written; each detail and subtotal row advances
        ' it by one.
        nFilaActual = 5
        Dim nTiposIntervencion As Double
        Dim nTiposObra As Double
        Dim nSUPER_SOBRE_RASANTE As Double
        Dim nSUPER_BAJO_RASANTE As Double
        Dim nSUPER_TOTAL As Double
        Dim nEDIFICACIONES As Double
        Dim nVIVIENDAS As Double
        Dim nPRESUPUESTO As Double
        Dim TotalfT_SUPER_SOBRE_RASANTE As Double
        Dim TotalfT_SUPER_BAJO_RASANTE As Double
        Dim TotalfT_SUPER_TOTAL As Double
        Dim TotalfT_EDIFICACIONES As Double
        Dim TotalfT_VIVIENDAS As Double
        Dim TotalfT_PRESUPUESTO As Double
        Dim nTIPO_intervencion As Long
        Dim nTIPO_obra As Long
        Dim DESCRIPCION_tipo_intervencion As Double
        Dim DESCRIPCION_tipo_obra As Double
        Dim s_titulo_Excel As String

        Dim sSelect As String
        Dim sFROM As String
        Dim sFrom2 As String
        Dim sWhere As String
        Dim s_UnionsSQL As String
        Dim s_UnionALL_SQL As String
        Dim s_OrderBYs_SQL As String

        Dim sMunicipios As String
        Dim sDeMisAlumnos As String = ""
        Dim sTIPO_intervencion As String
        Dim sTIPO_obra As String
        Dim sModelo As String

        s_titulo_Excel = "REGISTRO DE VISADOS"


        Dim excel As Object
        Dim hoja As Object
        Dim libro As Object

        Try

            ' Each result row is one place, intervention type and works type combination, with its
            ' record count and the sums of surfaces, buildings, dwellings and budget.
            sSelect = "Select count(TipoIntervencionProfesional) as totalregistros,TipoIntervencionProfesional, TipoObra, sum(EdifSobreSuperficie) as sup_sobre_rasante, sum(EdifBajoSuperficie) as sup_bajo_rasante ,  sum(SuperTotal) as Super_Total ,  sum(NEdificios) as Edificios,  sum(nViviendas) as numviviendas,sum(presupuesto)as presupuestoTotal "

            ' Despite its name, this text is concatenated right after the SELECT list, so it adds
            ' the grouping column to the selected columns rather than a table.
            sFROM = ", ayuntamiento"


            sFrom2 = "  from estadistica ,contratos                                       "

            ' Joins each statistics row to its contract and drops rows with no intervention or
            ' works type. This is why the loop can read both columns as strings without a null
            ' check.
            sWhere = "  where NContrato=ENContrato and TipoIntervencionProfesional is not null and TipoObra is not null       "
            s_UnionsSQL = "  group by TipoIntervencionProfesional,TipoObra, Ayuntamiento                              "
            s_OrderBYs_SQL = "  order by Ayuntamiento,TipoIntervencionProfesional, TipoObra                               "


            If IsDate(tFecha1_1.Text) Then
                sDESDEFecha = tFecha1_1.Text

            Else
                d = False
                MsgBox("Fecha Inicio no es correcta")
            End If
            If IsDate(tfecha2_2.Text) Then
                sHASTAFecha = tfecha2_2.Text

            Else
                d = False
                MsgBox("Fecha Fin no es correcta")
            End If

            ' CheckBox3_3 is tested after the other two, so when it is ticked it overrides them:
            ' dates filter on FechaCertificado and the title is replaced.
            If CheckBox1_1.Checked Or CheckBox2_2.Checked Then
                sTIPOFecha = "FechaVisado"
            End If
            If CheckBox3_3.Checked Then
                sTIPOFecha = "FechaCertificado"
                s_titulo_Excel = "VISADOS CON CERTIFICADO FINAL DE OBRA"
            End If

            ' Exactly one of the first two boxes narrows the records by the cchkRedap and Cctp
            ' flags; with both ticked, or neither, no flag filter is added.
            If CheckBox1_1.Checked = True And CheckBox2_2.Checked = False Then
                sDeMisAlumnos = " AND cchkRedap='1' AND (Cctp='0' or Cctp is null) "
                s_titulo_Excel = s_titulo_Excel & " SOLO REGISTROS"
            End If
            If CheckBox2_2.Checked = True And CheckBox1_1.Checked = False Then
                sDeMisAlumnos = " AND Cctp='1' AND (cchkRedap='0' or cchkRedap is null) "
                s_titulo_Excel = s_titulo_Excel & " SOLO VISADOS"
            End If

            ' The date bounds are inclusive and are inserted as quoted literals exactly as typed
            ' in the text boxes.
            sWhere = sWhere & " AND " & sTIPOFecha & ">='" & sDESDEFecha & "' AND " & sTIPOFecha & "<='" & sHASTAFecha & "' " & sDeMisAlumnos

            If rdLocalidad_2.Checked Then
                ' Selects municipio under the alias ayuntamiento, so the loop's
                ' fila("Ayuntamiento") reads the locality name in this mode too, while grouping
                ' and ordering switch to municipio.
                sFROM = ", municipio as ayuntamiento "


                s_UnionsSQL = "  group by TipoIntervencionProfesional,TipoObra, municipio                              "
                s_OrderBYs_SQL = "  order by municipio,TipoIntervencionProfesional, TipoObra                              "
                stitulo_municipios_o_Localidades = " LOCALIDADES "

            End If


            If rdMunicipio_2.Checked Then
                sFROM = ", ayuntamiento "


                s_UnionsSQL = "  group by TipoIntervencionProfesional,TipoObra, Ayuntamiento                              "
                s_OrderBYs_SQL = "  order by Ayuntamiento,TipoIntervencionProfesional, TipoObra                              "
                stitulo_municipios_o_Localidades = " MUNICIPIOS "


            End If
            ' Restricts the works type to the codes listed and appends the matching title suffix.
            If rd2_2.Checked = True Then
                sWhere = sWhere & " AND (TIPOOBRA IN ('11','12','13'))"
                s_titulo_Excel = s_titulo_Excel & " PARA OBRA NUEVA EDIFICACIÓN"
            End If
            If rd3_3.Checked = True Then
                sWhere = sWhere & " AND (TIPOOBRA IN ('21','22','23','31','32','33','41'))"
                s_titulo_Excel = s_titulo_Excel & " PARA AMPLIACIÓN O REFORMA"
            End If
            If d = True Then
                ' Final statement order: select list, grouping column, FROM, WHERE, GROUP BY,
                ' ORDER BY. The ORDER BY on the place column keeps each place's rows together, and
                ' the subtotal logic in the loop depends on that.
                sSelect = sSelect & sFROM & sFrom2 & sWhere & s_UnionsSQL & s_OrderBYs_SQL

                ' The template is copied first, and the copy's path is opened and later
                ' overwritten, so the template itself is never modified.
                sModelo = funcionesGenerales.CopiaPlantilla(G_PathReportsNET & "estadistica_modelo1_2.xls", "xls")
                If File.Exists(sModelo) = True Then


                    'Inicializamos libro
                    excel = CreateObject("Excel.Application")
                    libro = excel.Workbooks.open(sModelo)
                    hoja = excel.Worksheets("ESTADISTICA")
                    hoja.Range("A1").VALUE = "ESTADÍSTICAS PERIODO " + sDESDEFecha + " - " + sHASTAFecha
                    hoja.Range("A2").VALUE = "RESUMEN DE OBRAS POR" & stitulo_municipios_o_Localidades & s_titulo_Excel

                    cm = New SqlCommand(sSelect, cn)
                    ' The whole result set is loaded into memory before any sheet row is written.
                    dt.Load(cm.ExecuteReader)


                    For Each fila As DataRow In dt.Rows
                        ' Non-numeric codes leave the value at 0, and the row is then skipped by
                        ' the condition below.
                        sTIPO_intervencion = fila("TipoIntervencionProfesional")
                        nTIPO_intervencion = 0
                        If IsNumeric(sTIPO_intervencion) Then
                            nTIPO_intervencion = sTIPO_intervencion
                        End If

                        sTIPO_obra = fila("TipoObra")
                        nTIPO_obra = 0



                        If IsNumeric(sTIPO_obra) Then
                            nTIPO_obra = sTIPO_obra
                        End If


                        ' AGRUPAR EL AYUNTAMIENTO

                        If Not (IsDBNull(fila("Ayuntamiento"))) Then
                            AuxiliarAyuntamiento = True
                        Else
                            AuxiliarAyuntamiento = False
                        End If


                        ' Rows with no place name or with a type code of zero or less produce no
                        ' output and are not added to any total.
                        If AuxiliarAyuntamiento = True AndAlso nTIPO_intervencion > 0 AndAlso nTIPO_obra > 0 Then

                            UltimoAyuntamiento = UCase(Trim(fila("Ayuntamiento")))

                            ' A change of place flushes the previous place's subtotal. The
                            ' empty-string check stops a subtotal from being written before the
                            ' first place. Example: places A, A, B give details on rows 5 and 6,
                            ' A's subtotal on 7 and B's detail on 8.
                            If sTitulo <> UltimoAyuntamiento AndAlso sTitulo <> "" Then
                                hoja.Range("E" & nFilaActual).VALUE = "Total " & sTitulo & ":"
                                ' The running sums are named differently from what they hold. For
                                ' example, nTiposIntervencion holds the above-grade surface, so
                                ' columns F to K of the subtotal row line up with the detail
                                ' columns F to K.
                                hoja.Range("F" & nFilaActual).VALUE = nTiposIntervencion
                                hoja.Range("G" & nFilaActual).VALUE = nTiposObra
                                hoja.Range("H" & nFilaActual).VALUE = nSUPER_SOBRE_RASANTE
                                hoja.Range("I" & nFilaActual).VALUE = nSUPER_BAJO_RASANTE
                                hoja.Range("J" & nFilaActual).VALUE = nSUPER_TOTAL
                                hoja.Range("K" & nFilaActual).VALUE = nEDIFICACIONES

                                ' Folds this place's subtotal into the grand totals. Each TotalfT
                                ' variable receives the figure written in the matching column of
                                ' the final row, even where its name differs.
                                TotalfT_SUPER_SOBRE_RASANTE = TotalfT_SUPER_SOBRE_RASANTE + nTiposIntervencion
                                TotalfT_SUPER_BAJO_RASANTE = TotalfT_SUPER_BAJO_RASANTE + nTiposObra
                                TotalfT_SUPER_TOTAL = TotalfT_SUPER_TOTAL + nSUPER_SOBRE_RASANTE
                                TotalfT_VIVIENDAS = TotalfT_VIVIENDAS + nSUPER_TOTAL
                                TotalfT_PRESUPUESTO = TotalfT_PRESUPUESTO + nEDIFICACIONES
                                TotalfT_EDIFICACIONES = TotalfT_EDIFICACIONES + nSUPER_BAJO_RASANTE


                                nTiposIntervencion = 0
                                nTiposObra = 0
                                nSUPER_SOBRE_RASANTE = 0
                                nSUPER_TOTAL = 0
                                nEDIFICACIONES = 0
                                nSUPER_BAJO_RASANTE = 0

                                nFilaActual = nFilaActual + 1
                            End If

                            sTitulo = UltimoAyuntamiento


                            ' Description ids are looked up as two-digit strings, so a code of 5
                            ' is queried as '05' while 12 stays '12'.
                            If nTIPO_intervencion < 10 Then
                                sTIPO_intervencion = funcionesGenerales.LanzarSQL_String("SELECT Descripcion FROM [vTiposIntervenciones] where [IdTiposIntervenciones]='0" & nTIPO_intervencion & "'", "cn")
                            Else
                                sTIPO_intervencion = funcionesGenerales.LanzarSQL_String("SELECT Descripcion FROM [vTiposIntervenciones] where [IdTiposIntervenciones]='" & nTIPO_intervencion & "'", "cn")

                            End If


                            If nTIPO_obra < 10 Then
                                sTIPO_obra = funcionesGenerales.LanzarSQL_String("SELECT Descripcion FROM [vTiposObras] where [IdTiposObras]='0" & nTIPO_obra & "'", "cn")
                            Else
                                sTIPO_obra = funcionesGenerales.LanzarSQL_String("SELECT Descripcion FROM [vTiposObras] where [IdTiposObras]='" & nTIPO_obra & "'", "cn")

                            End If

                            ' Situamos toda la información.-
                            hoja.Range("A" & nFilaActual).VALUE = fila("Ayuntamiento")

                            If nTIPO_intervencion < 10 Then

                                ' Column B shows the same zero-padded form; the "0" &
                                ' concatenation stores it as text, while codes of 10 or more are
                                ' stored as numbers.
                                hoja.Range("B" & nFilaActual).VALUE = "0" & nTIPO_intervencion
                            Else
                                hoja.Range("B" & nFilaActual).VALUE = nTIPO_intervencion

                            End If
                            hoja.Range("C" & nFilaActual).VALUE = sTIPO_intervencion
                            If nTIPO_obra < 10 Then
                                ' Truncates the works code and pads it to two characters, so 3 is
                                ' written as "03".
                                hoja.Range("D" & nFilaActual).VALUE = "0" & Math.Truncate(CDec(nTIPO_obra)).ToString
                            Else
                                hoja.Range("D" & nFilaActual).VALUE = Math.Truncate(CDec(nTIPO_obra)).ToString

                            End If
                            hoja.Range("E" & nFilaActual).VALUE = sTIPO_obra

                            ' Detail cells receive the raw values, DBNull included, while the
                            ' running sums treat DBNull as 0.
                            hoja.Range("F" & nFilaActual).VALUE = fila("sup_sobre_rasante")

                            nTiposIntervencion = nTiposIntervencion + If(IsDBNull(fila("sup_sobre_rasante")), 0, fila("sup_sobre_rasante"))

                            hoja.Range("G" & nFilaActual).VALUE = fila("sup_bajo_rasante")

                            nTiposObra = nTiposObra + If(IsDBNull(fila("sup_bajo_rasante")), 0, fila("sup_bajo_rasante"))
                            hoja.Range("H" & nFilaActual).VALUE = fila("Super_Total")

                            nSUPER_SOBRE_RASANTE = nSUPER_SOBRE_RASANTE + If(IsDBNull(fila("Super_Total")), 0, fila("Super_Total"))
                            hoja.Range("I" & nFilaActual).VALUE = fila("Edificios")

                            nSUPER_BAJO_RASANTE = nSUPER_BAJO_RASANTE + If(IsDBNull(fila("Edificios")), 0, fila("Edificios"))
                            hoja.Range("J" & nFilaActual).VALUE = fila("numviviendas")

                            nSUPER_TOTAL = nSUPER_TOTAL + If(IsDBNull(fila("numviviendas")), 0, fila("numviviendas"))
                            hoja.Range("K" & nFilaActual).VALUE = fila("presupuestoTotal")
                            nEDIFICACIONES = nEDIFICACIONES + If(IsDBNull(fila("presupuestoTotal")), 0, fila("presupuestoTotal"))

                            ' The record count is written per detail row only; it is not part of
                            ' the subtotal or grand total rows.
                            hoja.Range("L" & nFilaActual).VALUE = fila("totalregistros")


                            nFilaActual = nFilaActual + 1

                        End If

                    Next
                    ' Releases the references only; the command and table are not explicitly
                    ' disposed.
                    dt = Nothing
                    cm = Nothing


                    ' Closing subtotal for the last place written. It is emitted even when no row
                    ' qualified, with an empty place name and zeros.
                    hoja.Range("E" & nFilaActual).VALUE = "Total " & sTitulo & ":"
                    hoja.Range("F" & nFilaActual).VALUE = nTiposIntervencion
                    hoja.Range("G" & nFilaActual).VALUE = nTiposObra
                    hoja.Range("H" & nFilaActual).VALUE = nSUPER_SOBRE_RASANTE
                    hoja.Range("I" & nFilaActual).VALUE = nSUPER_BAJO_RASANTE
                    hoja.Range("J" & nFilaActual).VALUE = nSUPER_TOTAL
                    hoja.Range("K" & nFilaActual).VALUE = nEDIFICACIONES


                    ' Leaves a gap of two empty rows before the grand total. Example: a last
                    ' subtotal on row 9 puts the grand total on row 12.
                    nFilaActual = nFilaActual + 3

                    ' Adds the last place's subtotal, which the in-loop flush never reached.
                    TotalfT_SUPER_SOBRE_RASANTE = TotalfT_SUPER_SOBRE_RASANTE + nTiposIntervencion
                    TotalfT_SUPER_BAJO_RASANTE = TotalfT_SUPER_BAJO_RASANTE + nTiposObra
                    TotalfT_SUPER_TOTAL = TotalfT_SUPER_TOTAL + nSUPER_SOBRE_RASANTE
                    TotalfT_VIVIENDAS = TotalfT_VIVIENDAS + nSUPER_TOTAL
                    TotalfT_PRESUPUESTO = TotalfT_PRESUPUESTO + nEDIFICACIONES
                    TotalfT_EDIFICACIONES = TotalfT_EDIFICACIONES + nSUPER_BAJO_RASANTE

                    hoja.Range("E" & nFilaActual).VALUE = "Total RESUMEN:"
                    hoja.Range("F" & nFilaActual).VALUE = TotalfT_SUPER_SOBRE_RASANTE
                    hoja.Range("G" & nFilaActual).VALUE = TotalfT_SUPER_BAJO_RASANTE
                    hoja.Range("H" & nFilaActual).VALUE = TotalfT_SUPER_TOTAL
                    hoja.Range("I" & nFilaActual).VALUE = TotalfT_EDIFICACIONES
                    hoja.Range("J" & nFilaActual).VALUE = TotalfT_VIVIENDAS
                    hoja.Range("K" & nFilaActual).VALUE = TotalfT_PRESUPUESTO


                    ' Fin actividades hoja cargada.-

                    excel.Application.DisplayAlerts = False
                    ' With alerts off, Excel does not prompt before overwriting the copied file at
                    ' the same path.
                    libro.SaveAs(sModelo, ConflictResolution:=Microsoft.Office.Interop.Excel.XlSaveConflictResolution.xlLocalSessionChanges)

                    'Hacermos Visible el libro y liberamos los recursos
                    excel.Visible = True
                    libro = Nothing
                    excel = Nothing


                End If
            End If


        Catch ex As Exception
            ' Any failure, including a query or COM error, is logged. The Excel instance is passed
            ' to CerrarExcel, and it may still be unset if the error happened before Excel was
            ' created.
            funcionesGenerales.AlmacenarERROR("Incidencia-xxx", ex.Message, "Estadistica - Resumen_Tipo_Intervencion_Y_Tipo_Obra", True)
            CerrarExcel(excel)
        End Try


    End Sub
End Class

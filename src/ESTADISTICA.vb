Imports Microsoft.Office.Interop

Partial Public Class ESTADISTICA
    Inherits System.Windows.Forms.Form

    Private Sub ESTADISTICA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Height = 465
        Me.Width = 892

        ' The report year defaults to the year before the server date, so opening the screen early
        ' in the year targets the last complete year.
        txtAnio1.Text = Year(G_FechaServidor_S) - 1
        ' Day and month are both 1, so this text reads the same whether it is parsed day-first or
        ' month-first.
        tFecha1.Text = "01/01/" & CStr(Year(G_FechaServidor_S))
        tfecha2.Text = G_FechaServidor_S

        tFecha1_1.Text = "01/01/" & CStr(Year(G_FechaServidor_S))
        tfecha2_2.Text = G_FechaServidor_S

        txtCat_Fecha1.Text = CStr(Year(G_FechaServidor_S))
    End Sub
    ''' <summary>
    ''' Fills the annual statistics template for the year typed in txtAnio1 and leaves the filled
    ''' copy open in a visible Excel. A year that is not numeric, or an empty box, produces nothing
    ''' and shows no message; only the wait cursor flickers.
    ''' </summary>
    Private Sub Estadistica_Anual()
        Dim strAnio As String
        Dim lngAnio As Long
        Dim strFecha As String
        Dim strFecha2 As String

        Dim stringle As String

        '----------------------------------------------------------------------------
        'Deberemos de generar 4 estadísticas con el siguiente formato:

        'Nº total de expedientes de visado abiertos en la oficina  durante el ejercicio 20xx:
        'Nº total de expedientes de visado tramitados en la oficina durante el ejercicio 20xx
        'Nº total de expedientes de visado cerrados en la oficina durante el ejercicio 20xx:

        'Todos los expedientes clasificados según las Categorías profesionales

        '-------------------------------------------------------------------------------
        Dim Libro2 As String

        Dim app1 As Object
        Dim libros1 As Object
        Dim Libro1 As Object
        Dim Hoja1 As Object

        Dim indice As Integer = 0
        Dim strFicheroDestino As String
        Dim STRFICHEROEXTRACTO As String
        Libro2 = G_PathReportsNET & "estadistica_memoriaanual.xls"

        ' This is reset after the Try block on both the success and the error path, because the
        ' Catch does not rethrow.
        Cursor = Cursors.WaitCursor

        '=============================================================
        'VERSIÓN OPTIMIZANDO TIEMPOS Y UTILIZANDO MEJOR LA B.D.
        '=============================================================

        Dim strWhere As String = " SELECT COUNT(NCONTRATO) FROM CONTRATOS  WHERE "
        Dim stPrecede As String
        Dim strWhereALTAS As String


        Dim lNUM_TOTAL_EXPEDIENTES_ABIERTOS As Long
        Dim lNUM_TOTAL_EXPEDIENTES_NO_INCIADOS As Long
        Dim lNUM_TOTAL_EXPEDIENTES_TRAMITADOS As Long


        Try
            strAnio = txtAnio1.Text

            If IsNumeric(strAnio) Then
                lngAnio = CLng(strAnio)
                ' Half-open range on the year: for 2023 the queries get ">= '1/1/2023'" and "<
                ' '1/1/2024'", so every time of day on 31 December is included and nothing from
                ' the next year is.
                strFecha2 = " >='1/1/" & lngAnio & "' "
                strFecha = " < '1/1/" & lngAnio + 1 & "' "


                '-----------------------------------------------
                'MEMORIA ANUAL - VOLUMEN DE TAREAS DEL EJERCICIO
                '-----------------------------------------------
                '    1.1.- Nº total de expedientes de visado abiertos en la oficina 
                '    1.2.- Nº total de expedientes de visado tramitados en la oficina
                '    1.3.- Nº total de expedientes de visado cerrados en la oficina


                STRFICHEROEXTRACTO = NuevoFicheroTemporal("xls")

                'LANZANDO EXCEL: 
                app1 = CreateObject("Excel.Application")
                ' The template is opened directly, and the filled result is written only through
                ' SaveAs to a temporary name. Saving this workbook under its own name would
                ' overwrite the template.
                Libro1 = app1.Workbooks.Open(Libro2)
                ' Whichever sheet was active when the template was last saved receives the data,
                ' so the template must be saved with the statistics sheet selected.
                Hoja1 = Libro1.ActiveSheet


                '1.1.- Nº TOTAL DE EXPEDIENTES DE VISADO ABIERTOS EN LA OFICINA  DURANTE EL EJERCICIO
                Hoja1.Cells(2, 2) = "Estadística de trabajos profesionales " & lngAnio

                ' Rows 3 to 5 of column B hold the labels. The matching counts go to column H of
                ' the same rows.
                stPrecede = "Nº total de expedientes de visado abiertos durante el ejercicio " & lngAnio & ":"
                Hoja1.Cells(3, 2) = stPrecede

                '1.2.- Nº TOTAL DE EXPEDIENTES DE VISADO TRAMITADOS TRAMITADOS EN LA OFICINA DURANTE EL EJERCICIO
                stPrecede = " Nº total de expedientes de visado tramitados durante el ejercicio " & lngAnio & ":"
                Hoja1.Cells(4, 2) = stPrecede

                '1.3.- Nº TOTAL DE EXPEDIENTES DE VISADO CERRADOS EN LA OFICINA DURANTE EL EJERCICIO
                stPrecede = "Nº total de expedientes de visado cerrados durante el ejercicio " & lngAnio & ":"
                Hoja1.Cells(5, 2) = stPrecede


                ' "Opened" is decided by FechaContrato, but the two later counts use other
                ' conditions on the same table.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " FechaContrato " & strFecha2 & " AND FechaContrato " & strFecha, "cn")

                ' This first holds the files opened in the year that still have no FechaVisado.
                ' The next line replaces it with the complement.
                lNUM_TOTAL_EXPEDIENTES_NO_INCIADOS = LanzarSQL_Long(strWhere & "  (fechavisado is null) and FechaContrato " & strFecha2 & " AND FechaContrato " & strFecha, "cn")
                ' Opened minus not-yet-approved, for example 120 opened with 30 lacking
                ' FechaVisado gives 90. This value goes to the "tramitados" row.
                lNUM_TOTAL_EXPEDIENTES_NO_INCIADOS = lNUM_TOTAL_EXPEDIENTES_ABIERTOS - lNUM_TOTAL_EXPEDIENTES_NO_INCIADOS

                ' This counts by FechaVisado in the year, whatever the contract date, so it can
                ' include files opened in earlier years. It goes to the "cerrados" row.
                lNUM_TOTAL_EXPEDIENTES_TRAMITADOS = LanzarSQL_Long(strWhere & " FechaVisado " & strFecha2 & " AND FechaVisado " & strFecha, "cn")


                Hoja1.Cells(3, 8) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS   'ABIERTOS
                Hoja1.Cells(4, 8) = lNUM_TOTAL_EXPEDIENTES_NO_INCIADOS  'Tramitados  = Abiertos - NO_Iniciados
                Hoja1.Cells(5, 8) = lNUM_TOTAL_EXPEDIENTES_TRAMITADOS   'Cerrados


                '-----------------------------------------------------
                'MEMORIA ANUAL - TABLA INTERVENCIONES PROFESIONALES
                'LA VENTANA PUEDE SER DE CONTRATACION O DE VISADOS. ÉSTE ES UNO DE LOS CASOS EN QUE HABLAMOS DE TRABAJOS VISADOS SOBRE UNA OBRA
                '-----------------------------------------------------

                '3.1 A 3.1.18 LIMITACIONES ACTUACION            VS VISADOS
                '3.2 A 3.2.18 SIN ACTUACION

                'OBRA NUEVA DE EDIFICACION:                     VS VISADOS
                'OBRAS DE CONSERVACION Y MANTENIMIENTO:         VS VISADOS
                'OBRAS DE RESTAURACION Y REHABILITACION:        VS VISADOS
                'PROYECTOS - DIRECCION DE EJECUCION DE OBRAS:   VS VISADOS
                'OBRAS DE URBANIZACION:                         SIN VISAR POR AHORA
                '4.6.   EN GENERAL, LICENCIA ACT. MEDIO. SOSTENIBLE: VS VISADOS SOLO EN EXPEDIENTES VISADOS
                'SECCION 5ª: SEGURIDAD Y SALUD     LA ACTUALIZACION EN LA VENTANA DE VISADOS


                '3.1.1    Realizar modificaciones del planeamiento general.    3.1 A 3.1.18 LIMITACIONES ACTUACION
                strWhere = " SELECT COUNT(NCONTRATO) FROM CONTRATOS,Estadistica  WHERE ncontrato=encontrato and  FechaVisado " & strFecha2 & " AND FechaVisado " & strFecha
                ' From here strWhere joins CONTRATOS to Estadistica and keeps only files approved
                ' (FechaVisado) within the year. Each category appends its quoted, two-character
                ' TIPOINTERVENCIONPROFESIONAL code, so '01' must keep its leading zero. COUNT
                ' counts joined rows, so a file with several matching Estadistica rows of one type
                ' is counted once per row.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='01'", "cn")
                ' The category counts fill column E from row 12 to row 58, one row per code in
                ' this exact order. Inserting or moving rows in the template shifts every figure
                ' below the change.
                Hoja1.Cells(12, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.2    Elaborar, modificar o revisar planes parciales o especiales de desarrollo del plan general.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='02'", "cn")
                Hoja1.Cells(13, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.3    Elaborar, modificar o revisar planes parciales o especiales de reforma interior del plan general.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='03'", "cn")
                Hoja1.Cells(14, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.4    Elaborar, modificar o revisar estudios de detalle.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='04'", "cn")
                Hoja1.Cells(15, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.5    Redactar catálogos de protección de bienes y espacios con valor cultural, urbanístico o ambiental.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='05'", "cn")
                Hoja1.Cells(16, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.6    Redactar proyectos de urbanización.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='11'", "cn")
                Hoja1.Cells(17, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.7    Realizar estudios de tráfico.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='12'", "cn")
                Hoja1.Cells(18, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.8    Realizar estudios sobre infraestructuras.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='13'", "cn")
                Hoja1.Cells(19, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.9    Llevar a cabo estudios de impacto ambiental.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='14'", "cn")
                Hoja1.Cells(20, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.10    Realizar estudios de paisaje.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='15'", "cn")
                Hoja1.Cells(21, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.11    Realizar estudios y trabajos de carácter geotécnico.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='16'", "cn")
                Hoja1.Cells(22, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.12    Realizar deslindes.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='17'", "cn")
                Hoja1.Cells(23, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.13    Realizar Proyectos de ocupación inferior al 75% de edificabilidad.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='31'", "cn")
                Hoja1.Cells(24, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.14     Llevar a cabo proyectos de vial y elementos funcionales inferiores al 75% de capacidad.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='32'", "cn")
                Hoja1.Cells(25, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.15    Realizar proyectos de demolición inferior al 75% de edificabilidad.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='33'", "cn")
                Hoja1.Cells(26, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.1    Informes sobre distancias de las construcciones.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='41'", "cn")
                Hoja1.Cells(27, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS


                '3.1.2    Informes sobre perspectiva desde los bienes de dominio público.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='42'", "cn")
                Hoja1.Cells(28, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS


                '3.1.3    Informes sobre sombras.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='43'", "cn")
                Hoja1.Cells(29, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.4    Informes sobre vistas.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='44'", "cn")
                Hoja1.Cells(30, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.5    Estudios de incidencias urbanísticas.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='45'", "cn")
                Hoja1.Cells(31, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.6    Informes sobre alineaciones, solares y rasantes.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='46'", "cn")
                Hoja1.Cells(32, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.1    Edificios y otras construcciones: de nueva planta.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='51'", "cn")
                Hoja1.Cells(33, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS


                '3.1.2    Edificios y otras construcciones: con un incremento de ocupación superior al 75%.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='52'", "cn")
                Hoja1.Cells(34, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.3    Edificios y otras construcciones: con una ampliación de ocupación inferior al 75%.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='53'", "cn")
                Hoja1.Cells(35, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.4    Edificios y otras construcciones: cuyo uso sea distinto del que predomine en la zona de ordenanza donde se ubique.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='54'", "cn")
                Hoja1.Cells(36, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.5    Infraestructuras: viales, abastecimiento, saneamiento, suministro de energía, telecomunicaciones, residuos y otros servicios.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='61'", "cn")
                Hoja1.Cells(37, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.6    Instalaciones: construcciones de carácter provisional.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='62'", "cn")
                Hoja1.Cells(38, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.7    Instalaciones: de carácter permanente.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='63'", "cn")
                Hoja1.Cells(39, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.8    Instalaciones: cuya estructura soporte sea totalmente mecánica.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='64'", "cn")
                Hoja1.Cells(40, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.9    Cerramientos: cualquiera que sea la coordenadas geográficas.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='65'", "cn")
                Hoja1.Cells(41, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1.10    Excavaciones: cualquiera que sea la coordenadas geográficas.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='66'", "cn")
                Hoja1.Cells(42, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.1 a 3.1.18 LIMITACIONES ACTUACION
                '3.2 a 3.2.18 SIN ACTUACION

                '3.2.1    Obras menores.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='71'", "cn")
                Hoja1.Cells(43, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.2.2    Reforas estructurales intrínsecas.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='72'", "cn")
                Hoja1.Cells(44, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.2.3    Nuevas superficies mecánicas.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='73'", "cn")
                Hoja1.Cells(45, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.2.4    Montajes y desmontajes.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='74'", "cn")
                Hoja1.Cells(46, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.2.5    Tala de árboles.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='75'", "cn")
                Hoja1.Cells(47, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.2.6    Pruebas y ensayos de servicios y suministros.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='76'", "cn")
                Hoja1.Cells(48, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.2.7    Pruebas funcionales y ensayos de edificaciones e instalaciones.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='77'", "cn")
                Hoja1.Cells(49, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.2.8    Definición y trazado de líneas y cotas.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='78'", "cn")
                Hoja1.Cells(50, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.2.9    Derribos y trabajos en demolición.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='81'", "cn")
                Hoja1.Cells(51, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.2.10    Apeos y apuntalamientos.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='82'", "cn")
                Hoja1.Cells(52, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.2.11    Reparación de goteras.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='83'", "cn")
                Hoja1.Cells(53, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.2.12    Actuaciones en terrazas y bajo cubierta.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='91'", "cn")
                Hoja1.Cells(54, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.2.13    Actuaciones en tensores.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='92'", "cn")
                Hoja1.Cells(55, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.2.14    Actuaciones en pozos.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='93'", "cn")
                Hoja1.Cells(56, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.2.15    Limpiezas en pozos .
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='94'", "cn")
                Hoja1.Cells(57, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                '3.2.16    Revocos, restaurantes, estucos, pintura y decoración en comunidades de propietarios y propiedades afines.
                lNUM_TOTAL_EXPEDIENTES_ABIERTOS = LanzarSQL_Long(strWhere & " AND TIPOINTERVENCIONPROFESIONAL='95'", "cn")
                Hoja1.Cells(58, 5) = lNUM_TOTAL_EXPEDIENTES_ABIERTOS

                ' Turning off alerts stops SaveAs from waiting on a dialog, for example an
                ' overwrite or format prompt, while Excel is still hidden.
                app1.Application.DisplayAlerts = False
                ' xlLocalSessionChanges accepts this session's changes automatically if the
                ' workbook is treated as shared, so no conflict prompt appears.
                Libro1.SaveAs(STRFICHEROEXTRACTO, ConflictResolution:=Excel.XlSaveConflictResolution.xlLocalSessionChanges)
                ' Excel is handed to the user rather than closed. The temporary copy stays open
                ' for viewing or saving elsewhere.
                app1.Visible = True

                ' Only the references are dropped. The Excel process keeps running under the
                ' user's control.
                Libro1 = Nothing
                app1 = Nothing

            End If

        Catch ex As Exception

            ' Any failure in the Excel automation or in a query lands here. The user sees one
            ' generic message, and only ex.Message is logged under this incident code.
            CerrarExcel(app1)
            MsgBox("Incidencia al generar informe")
            AlmacenarERROR("Incidencia-256", ex.Message, " EstadísticaMemoriaAnual", False)

        End Try
        Cursor = Cursors.Default

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Estadistica_Anual()
    End Sub

    Private Sub chk39_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk39.CheckedChanged

    End Sub

    Private Sub chk38_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk38.CheckedChanged

    End Sub
End Class

' Builds an Excel listing of the professionals who signed up for one numbered area. It reads the
' matching rows from particulares on variables.cnExtranet and opens a new workbook from the
' bolsa_listados.xls template. It then writes an area title and adds one sheet row per person who
' passes three status lookups in colegiados. Excel is driven through late-bound COM calls on
' Object variables, so member names are resolved only at run time. The caller's form shows a wait
' cursor during the run and gets the default cursor back on both the success and error paths.
Imports System.Data.SqlClient
Imports System.Web.Mail
Imports Newtonsoft.Json
Imports System.Dynamic
Imports System.Web
Imports System.Drawing.Printing
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Linq

Partial Public Class fPrincipal
    Inherits Form

    ''' <summary>
    ''' FormularioOrigen is late bound, so any object whose Cursor property accepts a Cursors value
    ''' works here.
    ''' </summary>
    Sub generar_ListadoBolsaTE_areas(tabla As String, FormularioOrigen As Object)

        Dim dr As DataRow
        FormularioOrigen.Cursor = Cursors.WaitCursor
        Dim xlApp As Object = Nothing

        Try

            ' If CreateObject fails, xlApp is still Nothing when the Catch block passes it to
            ' CerrarExcel.
            xlApp = CreateObject("Excel.Application")
            ' Workbooks.Add with a file path creates a new workbook based on that file, so the
            ' template itself stays unchanged.
            Dim xlbook = xlApp.Workbooks.Add(variables.G_PathReportsNET & "bolsa_listados.xls")
            Dim xlsheet = xlbook.ActiveSheet
            ' Data rows begin at sheet row 6, below the title written to cell A1.
            Dim fila As Integer = 6

            Dim apellidos As String

            Dim titulo As String = "PROFESIONALES QUE SOLICITAN SU INCLUSIÓN EN LA LISTA "

            ' Val turns tabla into a number, so "3" selects rows whose area3 column is '1'. The
            ' rows are sorted by surname and written in that order.
            Dim dataTableLecturaFecha As String = "select * from particulares where area" & Val(tabla) & "='1' order by apellidos"

            Dim dt As New DataTable()
            dt.TableName = "TablaLectura"
            Dim cm As New SqlCommand(dataTableLecturaFecha, variables.cnExtranet)
            dt.Load(cm.ExecuteReader())

            ' Only "1" to "16" set a title. Any other value leaves A1 untouched, while the rows
            ' are still written.
            Select Case tabla

                Case "1"
                    xlsheet.Cells(1, 1).Value = "Profesionales en el área de EFICIENCIA ENERGÉTICA" & vbCrLf & "Periodo: 1 de Enero de 2018 a 31 de Diciembre de 2018"
                Case "2"
                    xlsheet.Cells(1, 1).Value = "Profesionales en el área de MODELADO Y PRESENTACIÓN 3D" & vbCrLf & "Periodo: 1 de Enero de 2018 a 31 de Diciembre de 2018"
                Case "3"
                    xlsheet.Cells(1, 1).Value = "Profesionales en el área de INFORME EVALUACIÓN DE EDIFICIOS (I.E.E.)" & vbCrLf & "Periodo: 1 de Enero de 2018 a 31 de Diciembre de 2018"
                Case "4"
                    xlsheet.Cells(1, 1).Value = "Profesionales en el área de ACTIVIDADES" & vbCrLf & "Periodo: 1 de Enero de 2018 a 31 de Diciembre de 2018"
                Case "5"
                    xlsheet.Cells(1, 1).Value = "Profesionales en el área de DIRECCIÓN FACULTATIVA" & vbCrLf & "Periodo: 1 de Enero de 2018 a 31 de Diciembre de 2018"
                Case "6"
                    xlsheet.Cells(1, 1).Value = "Profesionales en el área de CERTIFICADOS - INFORMES RELACIONADOS CON EDIFICACIÓN Y TERRENOS" & vbCrLf & "Periodo: 1 de Enero de 2018 a 31 de Diciembre de 2018"
                Case "7"
                    xlsheet.Cells(1, 1).Value = "Profesionales en el área de PROYECTO" & vbCrLf & "Periodo: 1 de Enero de 2018 a 31 de Diciembre de 2018"
                Case "8"
                    xlsheet.Cells(1, 1).Value = "Profesionales en el área de TASACIONES Y VALORACIONES" & vbCrLf & "Periodo: 1 de Enero de 2018 a 31 de Diciembre de 2018"
                Case "9"
                    xlsheet.Cells(1, 1).Value = "Profesionales en el área de SEGURIDAD Y SALUD - PREVENCIÓN DE RIESGOS LABORALES" & vbCrLf & "Periodo: 1 de Enero de 2018 a 31 de Diciembre de 2018"
                Case "10"
                    xlsheet.Cells(1, 1).Value = "Profesionales en el área de PLANES DE AUTOPROTECCIÓN Y SEGURIDAD" & vbCrLf & "Periodo: 1 de Enero de 2018 a 31 de Diciembre de 2018"
                Case "11"
                    xlsheet.Cells(1, 1).Value = "Profesionales en el área de MEDICIONES DE TERRENOS Y EDIFICACIONES" & vbCrLf & "Periodo: 1 de Enero de 2018 a 31 de Diciembre de 2018"
                Case "12"
                    xlsheet.Cells(1, 1).Value = "Profesionales en el área de DIRECTOR PROYECTO (PROJECT MANAGER)" & vbCrLf & "Periodo: 1 de Enero de 2018 a 31 de Diciembre de 2018"
                Case "13"
                    xlsheet.Cells(1, 1).Value = "Profesionales en el área de CÁLCULO ESTRUCTURAL" & vbCrLf & "Periodo: 1 de Enero de 2018 a 31 de Diciembre de 2018"
                Case "14"
                    xlsheet.Cells(1, 1).Value = "Profesionales en el área de COLABORACIÓN CON EL COLEGIO " & vbCrLf & "Periodo: 1 de Enero de 2018 a 31 de Diciembre de 2018"
                Case "15"
                    xlsheet.Cells(1, 1).Value = "Profesionales en el área de CONTROL DE CALIDAD" & vbCrLf & "Periodo: 1 de Enero de 2018 a 31 de Diciembre de 2018"
                Case "16"
                    xlsheet.Cells(1, 1).Value = "Profesionales en el área de COLABORACIÓN CON LA SOCIEDAD CIVIL " & vbCrLf & "Periodo: 1 de Enero de 2018 a 31 de Diciembre de 2018"

            End Select

            Dim CColegiadoOficial As String = ""
            Dim cedula As String = ""

            Dim situacion As String = ""
            For Each dr In dt.Rows

                'comprobando que esta de alta el colegido, asi como que sea ejerciente
                CColegiadoOficial = LanzarSQL_String("select situacion from colegiados where ccolegiadooficial='" & Replace(dr("ccolegiadooficial") & "", "'", "''") & "' and situacion='Alta'", "cn")
                ' Each lookup matches the member's code, with single quotes doubled, plus one
                ' status condition on colegiados. This one requires cejerciente to be Ejerciente.
                cedula = LanzarSQL_String("select cejerciente from colegiados where ccolegiadooficial='" & Replace(dr("ccolegiadooficial") & "", "'", "''") & "' and cejerciente='Ejerciente'", "cn")

                ' The LIKE wildcards let csituacion pass when it merely contains one of the listed
                ' words, so text such as 'Alta voluntaria' also matches.
                situacion = LanzarSQL_String("select csituacion from colegiados where ccolegiadooficial='" & Replace(dr("ccolegiadooficial") & "", "'", "''") & "' and (csituacion like '%Alta%' or " & _
                                             "csituacion like '%Asalariado%' or " & _
                                             "csituacion like '%Contratado%' or " & _
                                             "csituacion like '%Empresario%' or " & _
                                             "csituacion like '%Funcionario%' or " & _
                                             "csituacion like '%Jubilado%' or " & _
                                             "csituacion like '%Liberal%' or " & _
                                             "csituacion like '%Exento Cuota%')", "cn")

                ' A person is written only when none of the three lookup results equals the text
                ' "NULL". And evaluates all three plain string comparisons.
                If CColegiadoOficial <> "NULL" And cedula <> "NULL" And situacion <> "NULL" Then

                    ' Trim strips surrounding spaces from the surname only; the other fields are
                    ' copied exactly as read.
                    apellidos = Trim(dr("apellidos"))

                    xlsheet.Cells(fila, 1) = dr("ccolegiadooficial")
                    xlsheet.Cells(fila, 2) = apellidos
                    xlsheet.Cells(fila, 3).Value = dr("nombre")
                    xlsheet.Cells(fila, 4).Value = dr("e-mail")
                    xlsheet.Cells(fila, 5).Value = dr("movil")
                    xlsheet.Cells(fila, 6).Value = dr("direccion")
                    xlsheet.Cells(fila, 7).Value = dr("cp")
                    xlsheet.Cells(fila, 8).Value = dr("poblacion")
                    ' fila advances only for written rows, so skipped people leave no gaps. If the
                    ' first and third people pass, they land on sheet rows 6 and 7.
                    fila = fila + 1

                End If

            Next

            ' Showing Excel hands the unsaved workbook to the user. Clearing the two variables
            ' afterwards only drops this method's references.
            xlApp.Visible = True


            xlbook = Nothing
            xlApp = Nothing

            FormularioOrigen.Cursor = Cursors.Default

        Catch ex As Exception

            ' The error is shown to the user and also logged under Incidencia-298 with this
            ' method's name.
            CerrarExcel(xlApp)
            FormularioOrigen.Cursor = Cursors.Default
            MsgBox("Error al crear excel " & ex.Message)
            AlmacenarERROR("Incidencia-298", "Error al crear excel" & ex.Message, "generar_ListadoBolsaTE", False)
        End Try


    End Sub

End Class

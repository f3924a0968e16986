' Builds an Excel listing of professionals from a chosen database table and wires the main form's
' job-pool menu entries to report routines. The listing method reads every row of the table,
' ordered by surname, and writes one spreadsheet row per person into a workbook made from a
' template. It looks up each person's dni in a second query and then shows Excel to the user. Each
' area menu handler passes a fixed numeric code and the form to generar_ListadoBolsaTE_areas, and
' the statistics entry opens an ESTADISTICA dialog.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports Newtonsoft.Json
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports sistHibernaConsejoN1_V3

Partial Public Class fPrincipal
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' tabla is both the source table and the switch for the title text, and FormularioOrigen only
    ''' has its cursor changed, so any object with a Cursor property will do.
    ''' </summary>
    Public Sub generar_ListadoBolsaTE_borrar(tabla As String, FormularioOrigen As Object)
        'Variables Excel
        Dim Nombre As String, Apellido1 As String, Apellido2 As String
        ' Declared as Object so Excel is driven through late binding, with no compile-time
        ' reference to its types.
        Dim oExcel As Object, oBook As Object, oSheet As Object

        'Variables de control
        Dim mySQL As String, myTabla As DataTable, myComando As SqlCommand, Texto As String, Resultado As String
        ' myLong holds the length of the first surname, taken from the position of the first
        ' space.
        Dim sParteNombre As String, myLong As Long
        Dim row As Integer
        'Cursor
        FormularioOrigen.Cursor = Cursors.WaitCursor

        Try
            ' Iniciamos Excell y abrimos el libro
            oExcel = CreateObject("Excel.Application")
            ' Workbooks.Add with a file path creates a new, unsaved workbook based on that file,
            ' so the template itself is not modified.
            oBook = oExcel.Workbooks.Add(variables.G_PathReportsNET & "bolsa_listados.xls")
            oSheet = oBook.ActiveSheet

            ' Data starts at row 6, below the title in row 1 and the college name in row 2.
            row = 6

            Texto = "PROFESIONALES QUE SOLICITAN SU INCLUSIÓN EN LA LISTA "
            mySQL = "select * from " & tabla & " order by apellidos"

            myTabla = New DataTable
            myTabla.TableName = "TablaLectura"

            myComando = New SqlCommand(mySQL, variables.cnExtranet)
            myTabla.Load(myComando.ExecuteReader)

            ' Only "peritosJ" and "peritosC" get a title and cleared formats in H1:P301; any other
            ' table is still listed, but with the template's cells left as they are.
            Select Case tabla
                Case "peritosJ"
                    'Titulo
                    oSheet.Cells(1, 1).Value = Texto & "PERITOS JUDICIALES " & variables.G_FechaServidor_S_larga
                    oSheet.Range("H1:P301").ClearFormats()
                Case "peritosC"
                    'Titulo
                    oSheet.Cells(1, 1).Value = Texto & "PERITOS TERCEROS " & variables.G_FechaServidor_S_larga
                    oSheet.Range("H1:P301").ClearFormats()
            End Select

            oSheet.Cells(2, 3).Value = variables.G_NombreColegio

            ' Each record fills columns A to G of the current row and then moves down one row.
            For Each vrow As DataRow In myTabla.Rows
                Resultado = Trim(vrow("apellidos"))
                ' InStr is 1-based and returns 0 when there is no space. For "GARCIA LOPEZ", InStr
                ' gives 7 and myLong is 6, so Apellido1 is "GARCIA" and Apellido2 is "LOPEZ". For
                ' "DE LA TORRE", the split gives "DE" and "LA TORRE". With no space, myLong is -1
                ' and the whole text becomes Apellido1. Trim rules out a leading space, so myLong
                ' is never 0.
                myLong = InStr(1, Resultado, " ") - 1
                If myLong > 0 Then
                    Apellido1 = Mid(Resultado, 1, myLong)
                    Apellido2 = Mid(Resultado, myLong + 2)
                Else
                    Apellido1 = Resultado
                    Apellido2 = ""
                End If

                oSheet.Cells(row, 1) = Apellido1
                oSheet.Cells(row, 2) = Apellido2

                oSheet.Cells(row, 3).Value = vrow("nombre")

                ' The dni comes from a separate query per record, keyed by ccolegiadooficial with
                ' single quotes doubled so the value stays inside the SQL string literal.
                Resultado = funcionesGenerales.LanzarSQL_String("select dni from colegiados where ccolegiadooficial = '" & Replace(Convert.ToString(vrow("ccolegiadooficial")), "'", "''") & "'", "cn")
                oSheet.Cells(row, 4).Value = Resultado

                oSheet.Cells(row, 5).Value = vrow("e-mail")

                ' Address, postcode, town and province are joined into one cell, with a dash
                ' before the province.
                oSheet.Cells(row, 6).Value = vrow("direccion") & " " & vrow("cp") & " " & vrow("poblacion") & " - " & vrow("provincia")

                oSheet.Cells(row, 7).Value = vrow("movil")

                row = row + 1
            Next

            ' The unused area from the first empty row down to row 301 is merged into one block.
            ' With 10 records, row ends at 16 and A16:P301 is merged. Once the rows pass 301,
            ' nothing is merged.
            If row <= 301 Then
                oSheet.Range("A" & CStr(row) & ":P301").Merge()
            End If

            ' Excel is shown, and the references are then dropped without closing, so the user
            ' keeps the open workbook.
            oExcel.Visible = True

            oBook = Nothing
            oExcel = Nothing

            'Ponemos el Cursor en su estado original
            FormularioOrigen.Cursor = Cursors.Default
        Catch ex As Exception
            ' The cursor is restored before the message box so the form does not stay in the wait
            ' state while the error is shown.
            FormularioOrigen.Cursor = Cursors.Default
            CerrarExcel(oExcel)
            MsgBox("Error al crear excel " & ex.Message)
            funcionesGenerales.AlmacenarERROR("Incidencia-298", "Error al crear excel" & ex.Message, "generar_ListadoBolsaTE", False)
        End Try
    End Sub

    ''' <summary>
    ''' Each area handler differs only in the code string it passes, "1" to "16", along with Me as
    ''' the form whose cursor may change.
    ''' </summary>
    Private Sub EficienciaEnergéticaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EficienciaEnergéticaToolStripMenuItem.Click
        Call generar_ListadoBolsaTE_areas("1", Me)
    End Sub

    Private Sub ModeladoYPresentación3DToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ModeladoYPresentación3DToolStripMenuItem.Click
        Call generar_ListadoBolsaTE_areas("2", Me)
    End Sub

    Private Sub IEEToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IEEToolStripMenuItem.Click
        Call generar_ListadoBolsaTE_areas("3", Me)
    End Sub

    Private Sub ActividadesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ActividadesToolStripMenuItem.Click
        Call generar_ListadoBolsaTE_areas("4", Me)
    End Sub

    Private Sub DirecciónFacultativaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DirecciónFacultativaToolStripMenuItem.Click
        Call generar_ListadoBolsaTE_areas("5", Me)
    End Sub

    Private Sub CertificadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CertificadosToolStripMenuItem.Click
        Call generar_ListadoBolsaTE_areas("6", Me)
    End Sub

    Private Sub ProyectoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProyectoToolStripMenuItem.Click
        Call generar_ListadoBolsaTE_areas("7", Me)
    End Sub

    Private Sub TasacionesYValoracionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TasacionesYValoracionesToolStripMenuItem.Click
        Call generar_ListadoBolsaTE_areas("8", Me)
    End Sub

    Private Sub SeguridadYSaludToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SeguridadYSaludToolStripMenuItem.Click
        Call generar_ListadoBolsaTE_areas("9", Me)
    End Sub

    Private Sub PlanesDeAutoprotecciónYSeguridadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PlanesDeAutoprotecciónYSeguridadToolStripMenuItem.Click
        Call generar_ListadoBolsaTE_areas("10", Me)
    End Sub

    Private Sub MedicionesDeTerrenosYEdificacionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MedicionesDeTerrenosYEdificacionesToolStripMenuItem.Click
        Call generar_ListadoBolsaTE_areas("11", Me)
    End Sub

    Private Sub DirectorProyectoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DirectorProyectoToolStripMenuItem.Click
        Call generar_ListadoBolsaTE_areas("12", Me)
    End Sub

    Private Sub CálculoEstructuralToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CálculoEstructuralToolStripMenuItem.Click
        Call generar_ListadoBolsaTE_areas("13", Me)
    End Sub

    Private Sub ColaboraciónConElColegioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ColaboraciónConElColegioToolStripMenuItem.Click
        Call generar_ListadoBolsaTE_areas("14", Me)
    End Sub

    Private Sub ControlDeCalidadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ControlDeCalidadToolStripMenuItem.Click
        Call generar_ListadoBolsaTE_areas("15", Me)
    End Sub

    Private Sub ColaboraciónConLaSociedadCivilToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ColaboraciónConLaSociedadCivilToolStripMenuItem.Click
        Call generar_ListadoBolsaTE_areas("16", Me)
    End Sub

    Private Sub BolsaEmpleoCordoba_Click(sender As Object, e As EventArgs) Handles BolsaEmpleoCordoba.Click
    End Sub

    Private Sub BolsaEmpleoTenerife_Click(sender As Object, e As EventArgs) Handles BolsaEmpleoTenerife.Click
    End Sub

    Private Sub InformesEstadísticosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformesEstadísticosToolStripMenuItem.Click
        ' ShowDialog opens the statistics form modally, so this handler returns only after that
        ' form closes.
        Dim ESTADISTICAA As New ESTADISTICA
        ESTADISTICAA.ShowDialog()

    End Sub
End Class

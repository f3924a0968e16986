' Handles the main form's menu commands, mostly by opening other forms or by passing a table name
' to a listing routine. The CO listings are built here: rows are read from a table over
' cnExtranet, each person's DNI is looked up over cn, and the results are written into a new Excel
' workbook started from a template under G_PathReportsNET. A separate command rewrites vuNombre
' and vuApellidos for every Colegiados row by splitting Nombre at its comma, then saves the
' changes through a command builder. Timer1 checks the server's date against G_FechaServidor_S and
' keeps warning while the two differ.
Partial Public Class fPrincipal
    Inherits Form

    Private Sub AyuntamientoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AyuntamientoToolStripMenuItem.Click
        ' Each of these menu items only picks the table name and passes this form as the origin
        ' form; the listing routine does the rest.
        generar_ListadoBolsaBU("cee", Me)
    End Sub
    Private Sub JuntaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles JuntaToolStripMenuItem.Click
        generar_ListadoBolsaBU("particulares", Me)
    End Sub
    Private Sub ConsumoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsumoToolStripMenuItem.Click
        generar_ListadoBolsaBU("peritosO", Me)
    End Sub
    Private Sub NotarialesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotarialesToolStripMenuItem.Click
        generar_ListadoBolsaBU("peritosN", Me)
    End Sub
    Private Sub ImportarSábanaMUSAATPrimaFijaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportarSábanaMUSAATPrimaFijaToolStripMenuItem.Click
        ' A new instance is shown modally, so the menu stays blocked until the import form closes.
        Dim f As New fSabanaMusaat
        f.ShowDialog()
    End Sub

    Private Sub FacturaciónToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles FacturaciónToolStripMenuItem2.Click
    End Sub

    Private Sub EconómicoToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles EconómicoToolStripMenuItem3.Click
    End Sub

    Private Sub DeclaraciónIRPFMOD190ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeclaraciónIRPFMOD190ToolStripMenuItem.Click
        econ_mod190.ShowDialog()
    End Sub

    Private Sub ConvertirNombreEnNombreApellidosParaVUToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConvertirNombreEnNombreApellidosParaVUToolStripMenuItem.Click
        Dim a As String, PosicionComa As Integer, errores As String
        Dim conta As Long

        ' The user is asked first because every row with a comma in Nombre gets both fields
        ' overwritten, and nothing is restored.
        Dim respuesta = MsgBox("Si continua se van a machacar todos los datos de vuNombre y vuApellidos de los colegiados, y en su lugar  lo cogera de nombre principal y dividirá por la coma", vbOKCancel)
        If respuesta = vbOK Then
            Dim DSCN_A As New DataSet
            Dim SQL, nombre, B As String
            Dim SqlOrdenAlter1 As String
            Dim DACRALTER As SqlClient.SqlDataAdapter
            Dim DACRALabel As SqlClient.SqlCommandBuilder
            Dim r As DataRow
            SQL = "Select * from Colegiados"
            conta = 0
            PosicionComa = 0
            DACRALTER = New SqlClient.SqlDataAdapter(SQL, cn)
            ' The whole Colegiados table is loaded into memory, edited row by row and written back
            ' in one Update call at the end.
            DACRALTER.Fill(DSCN_A, "TABLA")
            ' The command builder generates the update SQL from the select, which needs the
            ' table's key columns to identify each row.
            DACRALabel = New SqlClient.SqlCommandBuilder(DACRALTER)
            DACRALTER.InsertCommand = DACRALabel.GetInsertCommand()
            DACRALTER.UpdateCommand = DACRALabel.GetUpdateCommand()
            For Each r In DSCN_A.Tables("TABLA").Rows
                ' Rows with a null Nombre are skipped silently: they are neither counted nor
                ' listed in errores.
                If Not IsDBNull(r("Nombre")) Then
                    nombre = CStr(r("Nombre"))
                    PosicionComa = InStr(1, nombre, ",")
                    If PosicionComa > 0 Then
                        a = Mid(nombre, 1, PosicionComa - 1)  'apellidos
                        ' For "GARCIA LOPEZ, JUAN" the comma is at 13, so a is "GARCIA LOPEZ" and
                        ' B starts at 15, giving "JUAN". The character right after the comma is
                        ' skipped as the separating space.
                        B = Mid(nombre, PosicionComa + 2, Len(nombre) - PosicionComa)  'nombre
                        r("vuNombre") = B
                        r("vuApellidos") = a
                        conta = conta + 1
                    Else
                        ' Names without a comma are left unchanged and collected here, one per
                        ' line, for the final message.
                        errores = errores & vbCrLf & nombre

                    End If

                End If

            Next
            ' Only the rows changed in the loop are sent to the database.
            DACRALTER.Update(DSCN_A, "TABLA")
            MsgBox("fin ok, registros aceptados:" & CStr(conta) & vbCrLf & errores)
        End If
    End Sub

    Private Sub CambiarColegioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CambiarColegioToolStripMenuItem.Click
        ' InputBox returns an empty string on Cancel, so an empty answer keeps the current value.
        Dim respuesta As String = InputBox("Provincia nuevo colegio", , G_ProvinciaColegio)
        If respuesta <> "" Then G_ProvinciaColegio = respuesta
        respuesta = InputBox("Prefijo nuevo colegio", , G_ProvinciaColegio_Prefijo)
        If respuesta <> "" Then G_ProvinciaColegio_Prefijo = respuesta
    End Sub

    Private Sub GestorDeContenidoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GestorDeContenidoToolStripMenuItem.Click
        Process.Start("http://www.gestorcontenidos.example")
    End Sub

    Private Sub AvisosDeGastosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AvisosDeGastosToolStripMenuItem.Click
        C_Avisos_Facturas.ShowDialog()
    End Sub

    Private Sub ListasFormaciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ListasFormaciónToolStripMenuItem.Click
        Dim fLista As New ListaSMS
        ' The answer becomes the list name; Cancel passes an empty string.
        fLista.NombreLista(InputBox("Nombre de la lista de colegiados y clientes:", "Listas"))
        fLista.ShowDialog()
    End Sub

    Private Sub AgendaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgendaToolStripMenuItem.Click
        fAgenda_grid.Show()
    End Sub

    Private Sub VerLogToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerLogToolStripMenuItem.Click
        ' Both log menus open the same fSQL form and differ only in the first argument to INICIAR.
        ' The grid is loaded after INICIAR.
        fSQL.Show()
        fSQL.INICIAR(True, "")
        fSQL.CargarGrid()
    End Sub

    Private Sub ErroresYAccesosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ErroresYAccesosToolStripMenuItem.Click
        fSQL.Show()
        fSQL.INICIAR(False, "")
        fSQL.CargarGrid()
    End Sub

    Private Sub SMSToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SMSToolStripMenuItem.Click
        HistoricoSMS.Show()
    End Sub

    Private Sub InformeCuotaBimestralToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformeCuotaBimestralToolStripMenuItem.Click
        econ_informe_cuotas_TE.Show()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Reads the date from the database server rather than the local clock. The returned string
        ' is converted to Date.
        Dim fechaSistema As Date = funcionesGenerales.LanzarSQL_String("SELECT GETDATE()", "cn")
        ' Whole-day difference between the stored working date and the server date; any nonzero
        ' value, past or future, triggers the warning.
        Dim diferencia = DateDiff(DateInterval.Day, CDate(G_FechaServidor_S), fechaSistema)

        ' The timer waits while the warning is open; it repeats for as long as the dates differ.
        If diferencia <> 0 Then
            Timer1.Stop()
            MsgBox("¡¡¡¡ Atención !!!!" & vbCrLf & "RECUERDE QUE LA FECHA ACTUAL ES DISTINTA DE LA QUE USTED ESTÁ TRABAJANDO", vbInformation)
            Timer1.Start()

        End If

    End Sub

    Private Sub PeritosJudicialesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles PeritosJudicialesToolStripMenuItem1.Click
        generar_ListadoBolsaCO("peritosJ", Me)

    End Sub

    Private Sub PeritosTercerosToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles PeritosTercerosToolStripMenuItem1.Click
        generar_ListadoBolsaCO("peritosC", Me)
    End Sub

    Private Sub CEEToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CEEToolStripMenuItem.Click
        generar_ListadoBolsaCO("CEE", Me)

    End Sub

    Private Sub ParticularesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ParticularesToolStripMenuItem.Click
        generar_ListadoBolsaCO("particulares", Me)
    End Sub
    Sub generar_ListadoBolsaCO(ByVal tabla As String, ByVal FormularioOrigen As Object)
        Dim apellidos As String
        Dim apenom As String
        Dim Columna As Integer
        Dim dato As String
        Dim primerApellido As String
        Dim pos As Long

        ' FormularioOrigen is typed Object, so Cursor is set by late binding on whatever form the
        ' caller passes.
        FormularioOrigen.Cursor = Cursors.WaitCursor
        Dim appXL As Object = Nothing
        Try
            Dim wbXL As Object 'Excel.Workbook
            Dim shXL As Object

            ' Excel is driven through late-bound COM, so all sheet calls below are resolved at run
            ' time.
            appXL = CreateObject("Excel.Application")

            ' Workbooks.Add with a file path creates a new unsaved workbook based on that template
            ' and leaves the template itself untouched.
            wbXL = appXL.Workbooks.Add(G_PathReportsNET & "bolsa_listados.xls")
            shXL = wbXL.ActiveSheet
            ' Columna is used as the sheet row; data starts at row 6, under the template's header
            ' rows.
            Columna = 6
            Dim Cabecera As String
            Cabecera = "PROFESIONALES QUE SOLICITAN SU INCLUSIÓN EN LA LISTA "
            Dim sql_P As String
            sql_P = "select * from [" & Replace(tabla, "]", "]]") & "] order by apellidos"
            Dim dt As New DataTable
            Dim cmPERITOS As SqlClient.SqlCommand

            dt.TableName = "TablaLectura"
            cmPERITOS = New SqlClient.SqlCommand(sql_P, cnExtranet)
            dt.Load(cmPERITOS.ExecuteReader())
            ' Both "cee" and "CEE" get the energy certifier header; the peritos tables instead
            ' lose the formatting in H1:P301.
            Select Case tabla
                Case "peritosJ"
                    shXL.Cells(1, 1).Value = Cabecera & "PERITOS JUDICIALES"
                    shXL.Range("H1:P301").ClearFormats()
                Case "peritosC"
                    shXL.Cells(1, 1).Value = Cabecera & "PERITOS TERCEROS"
                    shXL.Range("H1:P301").ClearFormats()
                Case "cee", "CEE"
                    shXL.Cells(1, 1).Value = Cabecera & "CERTIFICADORES DE EFICIENCIA ENERGÉTICA (C.E.E.)"
                    shXL.Range("H5:J5").Merge()
                    shXL.Range("K5:M5").Merge()
                    shXL.Range("N5:P5").Merge()
                Case "particulares"
                    shXL.Cells(1, 1).Value = Cabecera & "BOLSA PARTICULARES"
            End Select
            shXL.Cells(2, 3).Value = G_NombreColegio
            For Each r1 As DataRow In dt.Rows
                apellidos = Trim(r1("apellidos"))
                ' Apellidos is trimmed first, so a space is never at position 1 and pos is either
                ' positive or -1. For "PEREZ RUIZ", pos is 5, giving "PEREZ" and "RUIZ".
                pos = InStr(1, apellidos, " ") - 1
                If pos > 0 Then
                    primerApellido = Mid(apellidos, 1, pos)
                    apenom = Mid(apellidos, pos + 2)
                Else
                    primerApellido = apellidos
                    apenom = ""
                End If

                shXL.Cells(Columna, 1) = primerApellido
                shXL.Cells(Columna, 2) = apenom
                shXL.Cells(Columna, 3).Value = r1("nombre")

                ' One query runs per row over cn, while the listing itself was read over
                ' cnExtranet.
                dato = LanzarSQL_String("select dni from colegiados where ccolegiadooficial = '" & Replace(r1("ccolegiadooficial").ToString(), "'", "''") & "'", "cn")
                shXL.Cells(Columna, 4).Value = dato

                shXL.Cells(Columna, 5).Value = r1("e-mail")
                shXL.Cells(Columna, 6).Value = r1("direccion") & " " & r1("cp") & " " & r1("poblacion") & " - " & r1("provincia")
                shXL.Cells(Columna, 7).Value = r1("movil")
                Columna = Columna + 1
            Next

            ' The unused rows between the last data row and 301 are merged into one block; if more
            ' than 295 rows were written, this step is skipped.
            If Columna <= 301 Then
                shXL.Range("A" & Columna & ":P301").Merge()
            End If

            ' Excel is left open and visible for the user, and only the references are dropped. On
            ' error, CerrarExcel closes the instance instead.
            appXL.Visible = True
            wbXL = Nothing
            appXL = Nothing
            FormularioOrigen.Cursor = Cursors.Default

        Catch ex As Exception
            FormularioOrigen.Cursor = Cursors.Default
            CerrarExcel(appXL)
            MsgBox("Error al crear excel " & ex.Message)
            AlmacenarERROR("Incidencia-298", "Error al crear excel" & ex.Message, "generar_ListadoBolsaCO", False)
        End Try

    End Sub
    Private Sub PeritosJudicialesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PeritosJudicialesToolStripMenuItem.Click
        ' These two menu items go to generar_ListadoBolsaTE rather than the CO routine above.
        generar_ListadoBolsaTE("peritosJ", Me)
    End Sub

    Private Sub PeritosTercerosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PeritosTercerosToolStripMenuItem.Click
        generar_ListadoBolsaTE("peritosC", Me)
    End Sub

End Class

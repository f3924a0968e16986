' Loads a fixed-width text file of policy lines into the in-memory TablaIntermedia, shows the line
' count and total, and can export those lines to an Excel sheet or apply each amount to matching
' COLEGIADOS rows in the SRC1 or SRC2 column. Each applied line is also recorded in SABANA_MUSAAT.
' The usual order is to pick SRC1 (Label2) or SRC2 (Label1), which sets Index, then load the file,
' then either reset the columns (Label7) or keep them (Label6), which enables saving and the Excel
' export. Other panels rebuild a fixed-width export from stored SABANA_MUSAAT rows, delete a
' stored batch by reference, or export paid remittances for a date range.
Imports System.IO
Imports System.Data.SqlClient
Public Class fSabanaMusaat

    ''' <summary>
    ''' Shared buffer between the file load, the Excel export and the save. BuscaCarga fills it,
    ''' SabanaExcel and volcar read it, and choosing SRC1/SRC2 or loading again clears it.
    ''' Columns.Add with only a name makes every column a String, so VALOR is parsed each time it is
    ''' used.
    ''' </summary>
    Public TablaIntermedia As DataTable = New DataTable
    ''' <summary>
    ''' 0 when SRC1 was chosen (Label2) and 1 for SRC2 (Label1). borrar uses it to pick which
    ''' columns to reset, and volcar uses it to pick which column gets the amount and which
    ''' reference the stored rows carry. It stays 0 if neither label is clicked.
    ''' </summary>
    Public Index As Integer

    Private Sub fSabanaMusaat_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Try
            Panel1.Location = New Point(4, 4)
            pnLiquidacion.Location = New Point(4, 4)
            pnLiquidacion.Visible = False
            ' The default range runs from January 1 of the server year to the server date. Only
            ' the paid-remittance export in Button1_Click reads these pickers.
            DateTimePicker1.Value = New Date(Year(G_FechaServidor_S), 1, 1)
            DateTimePicker2.Value = G_FechaServidor_S

            ' Button1_Click maps these entries by their upper-cased text, so a new entry also
            ' needs a matching case there.
            cmbSRC.Items.Add("Año 2017 SRC")
            cmbSRC.Items.Add("Año 2018 SRC")

            txtMensajes.Text = ""

            Me.Height = 234
            Me.Width = 548
            Label4.Text = ""
            Label5.Text = ""

            ' BuscaCarga adds rows by position in this column order. Because of that, the
            ' 30-character field at position 15 lands in tipopoliza, and the 60-character field at
            ' position 51 lands in NOMBRE.
            TablaIntermedia.Columns.Add("NPOLIZA1")
            TablaIntermedia.Columns.Add("NPOLIZA2")
            TablaIntermedia.Columns.Add("FECHAPLAZO")
            TablaIntermedia.Columns.Add("tipopoliza")
            TablaIntermedia.Columns.Add("NMUSAAT")
            TablaIntermedia.Columns.Add("NOMBRE")
            TablaIntermedia.Columns.Add("VALOR")

        Catch ex As Exception
            AlmacenarERROR("Incidencia-marta", ex.Message, "fSabanaMusaat - fSabanaMusaat_Load", False)
        End Try
    End Sub

    Private Sub cmd_buscar_Click(sender As System.Object, e As System.EventArgs) Handles cmd_buscar.Click
        BuscaCarga()
    End Sub
    ''' <summary>
    ''' Reads the chosen file line by line on legacy file channel 1, slicing fixed positions into
    ''' one TablaIntermedia row per line and accumulating the count and amount total. The channel is
    ''' closed on both the success and error paths, so another read can reuse number 1.
    ''' </summary>
    Sub BuscaCarga()
        Dim dialogo1 As New OpenFileDialog
        Dim l As String
        Dim sPoliza1, sPoliza2, FechaPlazo, NombreColegiado, nmusaat, ContadorLineaFichero As String
        Dim xmlDoc As New Xml.XmlDocument
        l = ""
        sPoliza1 = ""
        sPoliza2 = ""
        FechaPlazo = ""
        NombreColegiado = ""
        nmusaat = ""
        ContadorLineaFichero = ""
        Dim ImporteFichero As String = ""
        Try
            Dim Importe As Double = 0
            Dim contador As Integer = 0

            TablaIntermedia.Rows.Clear()
            btn_guardar.Enabled = False
            CmdExcel.Enabled = False
            Label7.Enabled = True
            Label6.Enabled = True
            Panel4.Enabled = False

            txt_busqueda0.Text = ""
            Label4.Text = ""
            Label5.Text = ""
            dialogo1.Filter = "Archivos txt|*.txt"
            dialogo1.Title = ("Importar txt")

            If Trim(txt_busqueda0.Text) <> "" Then dialogo1.InitialDirectory = txt_busqueda0.Text Else dialogo1.InitialDirectory = G_HistoricosDiscos

            If dialogo1.ShowDialog = Windows.Forms.DialogResult.OK Then
                txt_busqueda0.Text = dialogo1.FileName
                Panel4.Enabled = True

                FileOpen(1, dialogo1.FileName, OpenMode.Input)
                Do Until EOF(1)
                    l = LineInput(1)

                    ' Mid is 1-based: (7,2) takes characters 7–8, (10,5) takes 10–14, (15,30)
                    ' takes 15–44, (45,6) takes 45–50, (51,60) takes 51–110, (131,13) takes
                    ' 131–143, and (168,10) takes 168–177.
                    sPoliza1 = Trim(Mid(l, 7, 2))
                    sPoliza2 = Trim(Mid(l, 10, 5))
                    FechaPlazo = Trim(Mid(l, 131, 13))
                    NombreColegiado = Trim(Mid(l, 15, 30))
                    nmusaat = Trim(Mid(l, 45, 6))
                    ' A number of exactly "0" is stored as "99999", so volcar searches COLEGIADOS
                    ' for that value instead.
                    If nmusaat = "0" Then nmusaat = "99999"
                    ContadorLineaFichero = Trim(Mid(l, 51, 60))
                    ImporteFichero = Trim(Mid(l, 168, 10))
                    ' The implicit string-to-Double conversion follows the current culture's
                    ' number format. A line too short to reach position 168 gives a text that
                    ' cannot convert, so the Catch runs and reports the fields read so far.
                    Importe += ImporteFichero
                    contador += 1

                    TablaIntermedia.Rows.Add(sPoliza1, sPoliza2, FechaPlazo, NombreColegiado, nmusaat, ContadorLineaFichero, ImporteFichero)
                Loop
                FileClose(1)
                Label4.Text = contador
                ' "##00.00" always shows at least two integer digits: a total of 5.5 displays as
                ' "05.50" and 1234.5 as "1234.50".
                Label5.Text = Format(Importe, "##00.00")
            End If
        Catch ex As Exception
            ' Rows added before the failing line remain in TablaIntermedia. Panel4 was already
            ' enabled, while Label4 and Label5 stay empty.
            label.Text = ex.Message
            AlmacenarERROR("Incidencia-299", ex.Message & " valores " & sPoliza1 & " " & sPoliza2 & " " & FechaPlazo & " " & NombreColegiado & " " & nmusaat & " " & ContadorLineaFichero & " " & ImporteFichero, "fSabanaMusaat - BuscarCargar", False)
            FileClose(1)
            MsgBox("¡ATENCIÓN! ERROR AL PROCESAR DISCO. ¿TIENE UN FORMATO VÁLIDO?")
        End Try
    End Sub

    ''' <summary>
    ''' Selects SRC1 mode. It clears any loaded data, enables the file panel and disables the SRC2
    ''' choice.
    ''' </summary>
    Private Sub Label2_Click(sender As System.Object, e As System.EventArgs) Handles Label2.Click
        Label21.Text = "BUSCAR FICHERO SRC1"
        TablaIntermedia.Rows.Clear()
        Panel2.Enabled = True
        Panel4.Enabled = False
        Label1.Enabled = False
        btn_guardar.Enabled = False
        CmdExcel.Enabled = False
        txt_busqueda0.Text = ""
        Label4.Text = ""
        Label5.Text = ""
        Index = 0
    End Sub

    ''' <summary>
    ''' Selects SRC2 mode, mirroring Label2_Click but disabling the SRC1 choice.
    ''' </summary>
    Private Sub Label1_Click(sender As System.Object, e As System.EventArgs) Handles Label1.Click
        Label21.Text = "BUSCAR FICHERO SRC2"
        TablaIntermedia.Rows.Clear()
        Panel2.Enabled = True
        Panel4.Enabled = False
        Label2.Enabled = False
        btn_guardar.Enabled = False
        CmdExcel.Enabled = False
        txt_busqueda0.Text = ""
        Label4.Text = ""
        Label5.Text = ""
        Index = 1
    End Sub
    ''' <summary>
    ''' Resets the SRC columns before a load, because volcar adds each amount to the existing value
    ''' instead of replacing it. With Index 0 both SRC1 and SRC2 are zeroed; with Index 1 only SRC2
    ''' is zeroed.
    ''' </summary>
    Private Sub borrar()
        Dim donde As String
        Try
            Select Case Index
                Case Is = 0
                    donde = "SRC1 Y SRC2"
                Case Is = 1
                    donde = "SRC2"
            End Select

            If MsgBoxResult.Ok = MsgBox("Se borraran los datos de " & donde & ", ¿Desea continuar?", MsgBoxStyle.OkCancel) Then
                If Index = 0 Then
                    ' There is no WHERE clause, so every COLEGIADOS row is zeroed, not only the
                    ' ones in the file.
                    LanzarSQL("Update COLEGIADOS Set src1 = 0, src2 = 0", "cn")
                Else
                    LanzarSQL("Update COLEGIADOS Set src2 = 0", "cn")
                End If
                ' After the reset, the keep-values choice (Label6) is disabled and saving and
                ' exporting become available. Cancelling restores both choices with saving
                ' disabled.
                Label6.Enabled = False
                btn_guardar.Enabled = True
                CmdExcel.Enabled = True
                Me.Cursor = Cursors.Default
            Else
                btn_guardar.Enabled = False
                CmdExcel.Enabled = False
                Label7.Enabled = True
                Label6.Enabled = True
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-marta", ex.Message, "fSabanaMusaat - borrar", False)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the current SRC values, so volcar will add the file amounts on top of them. It also
    ''' disables the reset choice (Label7).
    ''' </summary>
    Private Sub Label6_Click(sender As System.Object, e As System.EventArgs) Handles Label6.Click
        Label7.Enabled = False
        btn_guardar.Enabled = True
        CmdExcel.Enabled = True
    End Sub

    Private Sub Label7_Click(sender As System.Object, e As System.EventArgs) Handles Label7.Click
        borrar()
    End Sub


    Private Sub CmdExcel_Click(sender As System.Object, e As System.EventArgs) Handles CmdExcel.Click
        SabanaExcel()
    End Sub
    ''' <summary>
    ''' Builds an unsaved workbook through late-bound COM automation and leaves it visible for the
    ''' user. The title goes in A1, and data rows start at row 3 with columns A–E holding the policy
    ''' parts, number, NOMBRE and amount.
    ''' </summary>
    Sub SabanaExcel()
        Dim FilaInicial, InicioSuma As Integer
        Dim Consulta As String = ""
        Dim FICHASOCIO As New SqlCommand()
        Dim FichaTablasocio As New SqlCommand()
        Dim TablaSocio As New DataTable
        Dim TablaSocio2 As New DataTable
        Dim Cadena As String = ""
        Try
            If TablaIntermedia.Rows.Count > 0 Then
                Me.Cursor = Cursors.WaitCursor

                Dim xlsApp = CreateObject("Excel.Application")
                Dim Libro = xlsApp.Workbooks.Add
                Dim Hoja = Libro.ActiveSheet
                Dim Importe As Double
                xlsApp.Cells(1, 1).Font.Bold = True
                xlsApp.Cells(1, 1) = "DISCO SABANA MUSAAT"

                FilaInicial = 3

                InicioSuma = 2
                For Each row As DataRow In TablaIntermedia.Rows
                    xlsApp.Cells(FilaInicial, 1) = row("NPOLIZA1")

                    xlsApp.Cells(FilaInicial, 2) = row("NPOLIZA2")
                    xlsApp.Cells(FilaInicial, 3) = row("NMUSAAT")
                    xlsApp.Cells(FilaInicial, 4) = row("NOMBRE")
                    ' The value is parsed, formatted with two decimals and converted back to
                    ' Double, so the cell receives a number, not text. For example, "12.5" becomes
                    ' 12.5.
                    Importe = Format(Double.Parse(row("VALOR")), "##00.00")
                    xlsApp.Cells(FilaInicial, 5) = Importe
                    xlsApp.Cells(FilaInicial, 5).NumberFormat = "#,##0.00"
                    ' InicioSuma starts at 2 and grows by 2 per row, so the shaded rows are 4, 6,
                    ' 8 and so on. For 3 data rows (rows 3–5), rows 4, 6 and 8 are shaded.
                    xlsApp.Range("A" & InicioSuma + 2 & ":E" & InicioSuma + 2).Interior.ColorIndex = 34
                    FilaInicial += 1
                    InicioSuma += 2
                Next
                xlsApp.Range("B:B").ColumnWidth = 8
                xlsApp.Range("D:D").ColumnWidth = 35
                xlsApp.Range("D:D").HorizontalAlignment = 4
                xlsApp.Range("C:C").ColumnWidth = 8
                xlsApp.Range("A:A").ColumnWidth = 3
                xlsApp.Range("B:B").HorizontalAlignment = 1
                ' This alignment for column D replaces the one set a few lines above.
                xlsApp.Range("D:D").HorizontalAlignment = 3

                ' After the loop FilaInicial is one past the last data row, so the total sits
                ' after a blank row. With 10 data rows (3–12), the label goes in D14 and E14 holds
                ' =SUM(E1:E12).
                xlsApp.Cells(FilaInicial + 1, 4).Font.Bold = True
                xlsApp.Cells(FilaInicial + 1, 4).HorizontalAlignment = 4
                xlsApp.Cells(FilaInicial + 1, 4) = "Total Remesado = "
                xlsApp.Cells(FilaInicial + 1, 5).Font.Bold = True
                xlsApp.Cells(FilaInicial + 1, 5).HorizontalAlignment = 4
                xlsApp.Cells(FilaInicial + 1, 5).Formula = "=SUM(E1:E" & FilaInicial - 1 & ")"
                xlsApp.Cells(FilaInicial + 1, 5).NumberFormat = "#,##0.00"

                xlsApp.Visible = True


                Me.Cursor = Cursors.Default
            Else
                MsgBox("Debe cargar previamente las devoluciones", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-marta", ex.Message, "fDevoluciones - SabanaExcel", False)
        End Try
    End Sub

    Private Sub btn_guardar_Click(sender As System.Object, e As System.EventArgs) Handles btn_guardar.Click
        volcar()
    End Sub

    ''' <summary>
    ''' Applies each loaded line to COLEGIADOS and writes a sectioned text log. Each line's number
    ''' or "part1-part2" policy is looked up, and every matching row of an accepted type gets the
    ''' amount added to its SRC1 or SRC2 column. A SABANA_MUSAAT row is queued for each such match.
    ''' </summary>
    Private Sub volcar()

        Dim ds As New DataSet
        Dim dsSabana As New DataSet
        Dim Adaptador, AdaptadorSabana As SqlClient.SqlDataAdapter
        Dim Informa As String
        Dim n3, valor_contador As Integer

        Dim duplicado As Boolean = False
        n3 = 0
        valor_contador = 0

        Dim SumaSrc As Double
        Dim SumaSrcTotal As Double = 0
        SumaSrc = 0
        Dim contador As Boolean = False
        Dim copia As String = ""
        Dim valor_informaciva As Boolean = False
        Dim valor_nposicion As Boolean
        Dim copiaciforregist As String
        Dim Consulta As String
        Dim Arrayerror(), LineaPolizaSR(), L1(), Duplicados() As String

        Dim comando, comando2 As SqlCommandBuilder
        Dim comandoConsulta As SqlCommand

        Dim filax As DataRow
        Dim Filasabana As DataRow
        Try
            Me.Cursor = Cursors.WaitCursor

            ' This call starts the log with a header and passes OpenMode.Output; the later
            ' sections are written with OpenMode.Append.
            NuevLineaDC(G_HistoricosDiscos & "InformaSabanaMusaat.txt", "------ Registro (" & G_FechaServidor_S & ") usuario: " & G_Login_S, OpenMode.Output)

            ' Each log array begins with its heading at index 0. A Count above 1 therefore means
            ' at least one entry was added.
            ReDim Arrayerror(0)
            Arrayerror(0) = "Registros-OK"

            ReDim LineaPolizaSR(0)
            LineaPolizaSR(0) = "Errores"

            ReDim L1(0)
            L1(0) = "Bajas"

            ReDim Duplicados(0)
            Duplicados(0) = "Registros Duplicados"

            ' The condition 1<0 returns no rows, only the table's schema. dsSabana therefore holds
            ' just the rows added in the loop, which the generated InsertCommand writes.
            AdaptadorSabana = New System.Data.SqlClient.SqlDataAdapter("SELECT * FROM SABANA_MUSAAT WHERE 1<0 ", cn)
            AdaptadorSabana.Fill(dsSabana, "SABANA_MUSAAT")
            comando2 = New SqlCommandBuilder(AdaptadorSabana)
            AdaptadorSabana.InsertCommand = comando2.GetInsertCommand()

            For Each row As DataRow In TablaIntermedia.Rows

                Adaptador = New SqlClient.SqlDataAdapter
                ds = New DataSet

                ' For example, NPOLIZA1 "12" and NPOLIZA2 "345" give "12-345". Button1_Click later
                ' splits NPOLIZA back at the first "-".
                copiaciforregist = Trim(row("NPOLIZA1")) & "-" & Trim(row("NPOLIZA2"))
                ' Because of the OR, a row matching either the number or the policy counts. Every
                ' match gets the full amount: one line of 100 matching two rows adds 100 to each
                ' row and 200 to SumaSrc.
                Consulta = "SELECT * from colegiados where   NMUSAAT=@nmusaat OR Npoliza=@npoliza"
                comandoConsulta = New SqlCommand(Consulta, cn)
                comandoConsulta.Parameters.AddWithValue("@nmusaat", Trim(row("Nmusaat")))
                comandoConsulta.Parameters.AddWithValue("@npoliza", copiaciforregist)
                Adaptador = New SqlClient.SqlDataAdapter(comandoConsulta)
                Adaptador.Fill(ds, "colegiados")

                comando = New SqlCommandBuilder(Adaptador)
                ' SqlCommandBuilder can only generate this UPDATE when the SELECT returns key
                ' information for COLEGIADOS.
                Adaptador.UpdateCommand = comando.GetUpdateCommand()
                If ds.Tables("colegiados").Rows.Count > 0 Then
                    For Each filax In ds.Tables("colegiados").Rows
                        valor_nposicion = True
                        Informa = "Poliza: " & filax("Nmusaat") & " Colegiado: " & filax("cColegiadoOficial") & " tipo: " & filax("Acreditado")
                        ' Any SITUACION other than exactly "Alta" marks the row as BAJA. The
                        ' amount is still applied, but the entry is logged under "Bajas" instead
                        ' of "Registros-OK".
                        If filax("SITUACION") = "Alta" Then contador = False Else contador = True : Informa = "Situacion:BAJA - " & Informa
                        ' Only these four Acreditado values receive the amount. Any other type is
                        ' logged under "Errores" with the unassigned amount.
                        If filax("Acreditado") = "COLEGIADO" Or filax("Acreditado") = "Residente" Or filax("Acreditado") = "No Residente" Or filax("Acreditado") = "Sociedad" Then
                            filax("conmusat") = True
                            filax("conmusat") = True
                            filax("MusaatPlus") = "MUSAAT"
                            filax("ctipopoliza") = "Básica"
                            If Index = 0 Then
                                copia = "SRC1"
                                ' Adds to the existing value, so with SRC1 at 50 and a line of 150
                                ' the result is 200. Only SRC1 mode also sets the effective date
                                ' to January 1 of the server year.
                                filax("SRC1") = Double.Parse(filax("SRC1")) + Double.Parse(row("valor"))
                                filax("cFechaSRCEfecto") = "1/1/" & Year(G_FechaServidor_S)
                            ElseIf Index = 1 Then
                                copia = "SRC2"
                                filax("SRC2") = Double.Parse(filax("SRC2")) + Double.Parse(row("valor"))
                            End If
                            SumaSrc += CDbl(row("valor"))
                            n3 = n3 + 1
                            ' The file's number is copied only when the colegiado has none.
                            ' NPoliza, however, is always overwritten with the file's
                            ' "part1-part2" value.
                            If IsDBNull(filax("Nmusaat")) = True Then filax("Nmusaat") = Trim(row("Nmusaat"))
                            If filax("Nmusaat") = "" Then filax("Nmusaat") = Trim(row("Nmusaat"))
                            filax("NPoliza") = copiaciforregist
                            filax("ctipopoliza") = "Aparejadores"
                            ' The compared text is exactly 30 characters long, the width of the
                            ' field it is sliced from. Any other value in that column replaces the
                            ' "Aparejadores" default.
                            If Trim(row("tipopoliza")) <> "Aparejadores/Arquitectos Técni" Then filax("ctipopoliza") = Trim(row("tipopoliza"))

                            If contador Then
                                ReDim Preserve L1(UBound(L1) + 1)
                                L1(UBound(L1)) = "Ok- " & Informa
                            Else
                                ReDim Preserve Arrayerror(UBound(Arrayerror) + 1)
                                Arrayerror(UBound(Arrayerror)) = "Ok- " & Informa
                            End If

                            ' Rows.Add() with no arguments creates and appends a row of defaults,
                            ' which is then filled field by field. NREFERENCIA is the server year
                            ' followed by SRC1 or SRC2, the key that generarDisco and the delete
                            ' panel use.
                            Filasabana = dsSabana.Tables("SABANA_MUSAAT").Rows.Add()
                            If IsDBNull(filax("CCOLEGIADO")) = False Then Filasabana("CCOLEGIADO") = filax("CCOLEGIADO")
                            If IsDBNull(filax("CCOLEGIADOOFICIAL")) = False Then Filasabana("CCOLEGIADOOFICIAL") = filax("CCOLEGIADOOFICIAL")
                            If IsDBNull(row("NPOLIZA1")) = False Then Filasabana("NPOLIZA1") = row("NPOLIZA1")
                            If IsDBNull(row("NPOLIZA2")) = False Then Filasabana("NPOLIZA2") = row("NPOLIZA2")
                            If IsDBNull(row("FECHAPLAZO")) = False Then Filasabana("FECHAPLAZO") = row("FECHAPLAZO")
                            If IsDBNull(row("TIPOPOLIZA")) = False Then Filasabana("TIPOPOLIZA") = row("TIPOPOLIZA")
                            If IsDBNull(row("NMUSAAT")) = False Then Filasabana("NMUSAAT") = row("NMUSAAT")
                            If IsDBNull(row("NOMBRE")) = False Then Filasabana("NOMBRE") = row("NOMBRE")
                            If IsDBNull(row("VALOR")) = False Then Filasabana("VALOR") = row("VALOR")
                            Filasabana("NREFERENCIA") = Year(G_FechaServidor_S) & copia
                            Filasabana("FECHACREADO") = G_FechaServidor_S

                        Else
                            duplicado = True
                            SumaSrcTotal += CDbl(row("valor"))
                            valor_contador += 1

                            ' Rejected types are logged under the "Errores" heading together with
                            ' the amount that was not assigned.
                            Informa = Informa & " NO ASIGNADO SRC : " & row("valor")

                            ReDim Preserve LineaPolizaSR(UBound(LineaPolizaSR) + 1)
                            LineaPolizaSR(UBound(LineaPolizaSR)) = "Fallo- " & Informa
                        End If
                    Next
                Else
                    duplicado = True
                    SumaSrcTotal += CDbl(row("valor"))
                    valor_contador += 1

                    ' Builds a fixed-width log line for a file line that matched no row, padding
                    ' the fields to widths 2, 1, 5, 30, 6, 80, 13, 3 and 15 with the
                    ' PonerrellenocadIzq/PonerrellenocadDer helpers.
                    Informa = PonerrellenocadIzq(row("NPOLIZA1"), 2, " ") & Space(1) & PonerrellenocadIzq(row("NPOLIZA2"), 5, " ") & PonerrellenocadDer(row("tipopoliza"), 30, " ") & PonerrellenocadIzq(row("NMUSAAT"), 6, " ") & PonerrellenocadDer(row("NOMBRE"), 80, " ") & PonerrellenocadDer(row("FECHAPLAZO"), 13, " ") & Space(3) & PonerrellenocadIzq(row("VALOR"), 15, " ")

                    ReDim Preserve LineaPolizaSR(UBound(LineaPolizaSR) + 1)
                    LineaPolizaSR(UBound(LineaPolizaSR)) = "No encontrado en la BDD- " & Informa

                End If

                ' COLEGIADOS changes are saved once per file line. If an exception stops the loop,
                ' earlier lines stay saved and no SABANA_MUSAAT rows have been inserted yet.
                Adaptador.Update(ds, "colegiados")
                Adaptador = Nothing
                ds = Nothing


            Next
            If valor_informaciva = True Then
                MsgBox("Se han encontrado registros duplicados, no se han volcado a la tabla de Sabana Musaat", MsgBoxStyle.OkOnly)
            Else
                ' All queued SABANA_MUSAAT rows are inserted in one Update, after every COLEGIADOS
                ' change has already been saved.
                AdaptadorSabana.Update(dsSabana, "SABANA_MUSAAT")
            End If

            ' Each section is appended only when it holds entries beyond its heading, followed by
            ' a blank separator line. The order is errors and not-found, then duplicates, then
            ' bajas, then accepted lines.
            If LineaPolizaSR.Count > 1 Then
                ReDim Preserve LineaPolizaSR(UBound(LineaPolizaSR) + 1)
                LineaPolizaSR(UBound(LineaPolizaSR)) = vbNewLine
                F_VolcadoValores(G_HistoricosDiscos & "InformaSabanaMusaat.txt", LineaPolizaSR, OpenMode.Append, 0)
            End If
            If Duplicados.Count > 1 Then
                ReDim Preserve Duplicados(UBound(Duplicados) + 1)
                Duplicados(UBound(Duplicados)) = vbNewLine
                F_VolcadoValores(G_HistoricosDiscos & "InformaSabanaMusaat.txt", Duplicados, OpenMode.Append, 0)
            End If
            If L1.Count > 1 Then
                ReDim Preserve L1(UBound(L1) + 1)
                L1(UBound(L1)) = vbNewLine
                F_VolcadoValores(G_HistoricosDiscos & "InformaSabanaMusaat.txt", L1, OpenMode.Append, 0)
            End If
            If Arrayerror.Count > 1 Then
                ReDim Preserve Arrayerror(UBound(Arrayerror) + 1)
                Arrayerror(UBound(Arrayerror)) = vbNewLine
                F_VolcadoValores(G_HistoricosDiscos & "InformaSabanaMusaat.txt", Arrayerror, OpenMode.Append, 0)
            End If
            Me.Cursor = Cursors.Default
            ' Opens the finished log so the user can read it right away.
            Diagnostics.Process.Start("explorer.exe", G_HistoricosDiscos & "InformaSabanaMusaat.txt")
        Catch ex As Exception
            AlmacenarERROR("Incidencia-marta", ex.Message, "fSabanaMusaat - volcar", False)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds a fixed-width export file from the stored rows whose reference is the current
    ''' server year plus the given SRC. Only the current year's batches can be exported here.
    ''' </summary>
    Private Sub generarDisco(SRC As String)
        Dim FichaTablasocio As New SqlCommand()
        Dim TablaSocio As New DataTable
        Dim Consulta As String = "SELECT * FROM sabana_musaat where nreferencia = '" & Year(G_FechaServidor_S) & SRC & "'"
        Try
            FichaTablasocio = New SqlCommand(Consulta, cn)
            TablaSocio.Load(FichaTablasocio.ExecuteReader())

            If TablaSocio.Rows.Count > 0 Then
                ' The old file is deleted first because every line below is appended to it.
                If IO.File.Exists(G_HistoricosDiscos & "DiscoExportacionesSabana.txt") Then IO.File.Delete(G_HistoricosDiscos & "DiscoExportacionesSabana.txt")

                Dim NPOLIZA1, NPOLIZA2, Fecha, nMusaat, Colegiado, Importe, Campo1 As String

                For Each Fila As DataRow In TablaSocio.Rows
                    NPOLIZA1 = ""
                    NPOLIZA2 = ""
                    Fecha = ""
                    nMusaat = ""
                    Colegiado = ""
                    Importe = ""
                    Campo1 = ""
                    If IsDBNull(Fila("NPOLIZA1")) = False Then NPOLIZA1 = Fila("NPOLIZA1")
                    If IsDBNull(Fila("NPOLIZA2")) = False Then NPOLIZA2 = Fila("NPOLIZA2")
                    If IsDBNull(Fila("FECHAPLAZO")) = False Then Fecha = Fila("FECHAPLAZO")
                    If IsDBNull(Fila("NMUSAAT")) = False Then nMusaat = Fila("NMUSAAT")
                    If IsDBNull(Fila("NOMBRE")) = False Then Colegiado = Fila("NOMBRE")
                    If IsDBNull(Fila("VALOR")) = False Then Importe = Fila("VALOR")
                    If IsDBNull(Fila("tipopoliza")) = False Then Campo1 = Fila("tipopoliza")

                    ' Each output line holds the first policy part at width 2, the second at width
                    ' 6, three spaces, the date field at width 13 and the amount at width 15.
                    NuevLineaDC(G_HistoricosDiscos & "DiscoExportacionesSabana.txt", PonerrellenocadIzq(NPOLIZA1, 2, " ") & PonerrellenocadIzq(NPOLIZA2, 6, " ") & Space(3) & PonerrellenocadDer(Fecha, 13, " ") & PonerrellenocadIzq(Importe, 15, " "), OpenMode.Append)
                Next
                Diagnostics.Process.Start("explorer.exe", G_HistoricosDiscos & "DiscoExportacionesSabana.txt")
            Else
                MsgBox("No se han encontrado registros")
            End If
            TablaSocio = Nothing
            FichaTablasocio = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-marta", ex.Message, "fSabanaMusaat - generarDisco", False)
        End Try
    End Sub

    ''' <summary>
    ''' Exports the current year's SRC1 batch.
    ''' </summary>
    Private Sub SRC1ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SRC1ToolStripMenuItem.Click
        generarDisco("SRC1")
    End Sub

    ''' <summary>
    ''' Exports the current year's SRC2 batch.
    ''' </summary>
    Private Sub SRC2ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SRC2ToolStripMenuItem.Click
        generarDisco("SRC2")
    End Sub

    Private Sub AyudaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AyudaToolStripMenuItem.Click
        Process.Start("http://ayuda.example/a01-04-01-importar-sabana-de-musaat/")
    End Sub

    Private Sub EliminarDiscoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles EliminarDiscoToolStripMenuItem.Click
        Panel5.Location = New Point(4, 4)
        ' The combo is reloaded each time the panel opens, so it lists the references currently
        ' stored.
        CargarPanelELiminar()
        Panel1.Visible = False
        Panel5.Visible = True
    End Sub
    Sub CargarPanelELiminar()
        ' GROUP BY returns each NREFERENCIA once, giving one combo entry per stored batch.
        RellenarCombo("select NREFERENCIA from SABANA_MUSAAT group by NREFERENCIA", ComboBox1, "cn")
        ' Deletion stays disabled until Label22 copies a combo choice into Label17, which the
        ' delete reads.
        CmdBorrar.Enabled = False
        Label17.Text = "Elegir disco..."
    End Sub

    Private Sub ToolStripMenuItem4_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Panel5.Visible = False
        Panel1.Visible = True
    End Sub

    ''' <summary>
    ''' Copies the chosen reference into Label17, so a later edit of the combo text does not change
    ''' what gets deleted.
    ''' </summary>
    Private Sub Label22_Click(sender As System.Object, e As System.EventArgs) Handles Label22.Click
        CmdBorrar.Enabled = True
        Label17.Text = ComboBox1.Text
    End Sub

    Private Sub CmdBorrar_Click(sender As System.Object, e As System.EventArgs) Handles CmdBorrar.Click
        Dim resultado As Long
        Try

            If MsgBoxResult.Ok = MsgBox("Se borraran los datos de " & Label17.Text & ", ¿Desea continuar?", MsgBoxStyle.OkCancel) Then
                ' Deletes every row of the chosen batch; single quotes are doubled so the
                ' reference stays a single SQL literal.
                resultado = LanzarSQL("delete from SABANA_MUSAAT where NREFERENCIA='" & Replace(Label17.Text, "'", "''") & "'", "cn")
                ' A negative result from LanzarSQL is reported as a failure. On success the list
                ' is reloaded and deletion is disabled again.
                If resultado >= 0 Then
                    MsgBox("Disco " & Label17.Text & " eliminado correctamente")
                    CargarPanelELiminar()
                Else
                    MsgBox("NO se ha podido eliminar el disco " & Label17.Text, MsgBoxStyle.Exclamation)
                End If
            End If

        Catch ex As Exception
            AlmacenarERROR("Incidencia-xx", ex.Message, "fSabanaMusaat - Eliminar Disco", False)
        End Try
    End Sub

    Private Sub PanelDiscoLiquidacionesDesdeCobroToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PanelDiscoLiquidacionesDesdeCobroToolStripMenuItem.Click
        ' Swaps the main panel for the remittance export panel; Label12 swaps them back.
        pnLiquidacion.Visible = True
        Panel1.Visible = False
    End Sub

    Private Sub Label12_Click(sender As System.Object, e As System.EventArgs) Handles Label12.Click
        pnLiquidacion.Visible = False
        Panel1.Visible = True
    End Sub

    ''' <summary>
    ''' Exports paid remittances to the same fixed-width file layout that generarDisco uses. The
    ''' rows are those whose RLINEA equals a reference chosen by province prefix and year, with a
    ''' payment date inside the picker range (both ends included).
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        Dim nLiquidacion As String
        Dim NPOLIZA1, NPOLIZA2, Fecha As String
        Dim nreferencia As String = ""
        NPOLIZA1 = ""
        NPOLIZA2 = ""
        Fecha = ""
        Dim rimporte As String = ""
        Dim longitud As Long = 0
        Dim adicional, Consulta, [FROM] As String

        Try

            If cmbSRC.Text <> "" Then
                ' The "GR" prefix uses a different reference stem than every other province. A
                ' combo text that matches neither year leaves nreferencia empty, so nothing runs.
                Select Case G_ProvinciaColegio_Prefijo
                    Case "GR"
                        If UCase(cmbSRC.Text) = "AÑO 2017 SRC" Then nreferencia = "MUSAATPP2017"
                        If UCase(cmbSRC.Text) = "AÑO 2018 SRC" Then nreferencia = "MUSAATPP2018"
                    Case Else
                        If UCase(cmbSRC.Text) = "AÑO 2017 SRC" Then nreferencia = "FACTMUSAAT2017"
                        If UCase(cmbSRC.Text) = "AÑO 2018 SRC" Then nreferencia = "FACTMUSAAT2018"
                End Select
            Else
                ' With no year chosen, nreferencia stays empty and the export below is skipped.
                txtMensajes.Text = "Elija un plazo"
            End If
            If nreferencia <> "" Then
                adicional = "select RFechapago,NPOLIZA,ROrigenOficial,nombre,Rimporte,IIF (Rpagado=1,'PAGADO','NO PAGADO') AS Pagado,IIF (RDevolucionPendiente=1,'DEVUELTO','-') AS Pagado  "
                Consulta = "select NPOLIZA , rimporte "
                ' The FROM/WHERE text is shared by the file query and the Excel query, so both use
                ' the same paid-only filter and date range.
                [FROM] = " from Remesas,COLEGIADOS WHERE RPAGADO=1 AND RORIGEN=CColegiado AND RLINEA = '" & nreferencia & "' AND  rfechapago>='" & DateTimePicker1.Value & "' and rfechapago<='" & DateTimePicker2.Value & "' ORDER BY RPAGADO ASC,RDevolucionPendiente ASC, RFechapago"
                Dim comandoRemesas As New SqlCommand()
                Dim TablaRemesas As DataTable = New DataTable
                Dim Nposcion As Integer
                Try
                    comandoRemesas = New SqlCommand(Consulta & [FROM], cn)
                    TablaRemesas.Load(comandoRemesas.ExecuteReader())

                    If TablaRemesas.Rows.Count > 0 Then
                        ' The previous file is removed because each line below is appended.
                        If IO.File.Exists(G_HistoricosDiscos & "DiscoExportacionesSabana.txt") Then IO.File.Delete(G_HistoricosDiscos & "DiscoExportacionesSabana.txt")

                        For Each row As DataRow In TablaRemesas.Rows
                            nLiquidacion = ""
                            rimporte = ""
                            NPOLIZA1 = ""
                            NPOLIZA2 = ""
                            If IsDBNull(row("NPOLIZA")) = False Then nLiquidacion = row("NPOLIZA")
                            ' Numeric amounts are written with two decimals, so 5 becomes "5.00";
                            ' non-numeric amounts are left empty.
                            If IsNumeric(row("rimporte")) = True Then rimporte = Format(row("rimporte"), "##0.00")
                            If nLiquidacion <> "" Then
                                ' NPOLIZA is split at its first "-", so "12-345" gives "12" and
                                ' "345". A value without "-" makes IndexOf return -1 and Substring
                                ' fail. The inner Catch then ends the loop, and longitud keeps the
                                ' number of lines already written.
                                Nposcion = nLiquidacion.IndexOf("-")
                                NPOLIZA1 = nLiquidacion.Substring(0, Nposcion)
                                NPOLIZA2 = nLiquidacion.Substring(Nposcion + 1, Len(nLiquidacion) - Nposcion - 1)
                                NuevLineaDC(G_HistoricosDiscos & "DiscoExportacionesSabana.txt", PonerrellenocadIzq(NPOLIZA1, 2, " ") & PonerrellenocadIzq(NPOLIZA2, 6, " ") & Space(3) & PonerrellenocadDer(Fecha, 13, " ") & PonerrellenocadIzq(rimporte, 15, " "), OpenMode.Append)
                                longitud += 1
                            End If
                        Next
                        Diagnostics.Process.Start("explorer.exe", G_HistoricosDiscos & "DiscoExportacionesSabana.txt")
                    Else
                        MsgBox("No se han encontrado registros")
                    End If
                    TablaRemesas = Nothing
                    comandoRemesas = Nothing
                Catch ex As Exception
                    AlmacenarERROR("Incidencia-414-1", ex.Message, "Fallo 1 generando disco liquidaciones para MUSAAT", False)
                End Try
                'FILTRAR EN EL EXCEL
                If longitud > 0 Then
                    ' Only when at least one line was written does the same filter go to
                    ' LlenarExcel, with the wider adicional column list, so the sheet covers the
                    ' same remittances as the file.
                    txtMensajes.Text = "PÓLIZAS VOLCADAS " & longitud
                    LlenarExcel(adicional & [FROM], "syveZo")
                Else
                    txtMensajes.Text = "NO EXISTEN PÓLIZAS CON ESE CRITERIO"
                End If
            End If

        Catch ex As Exception
            AlmacenarERROR("Incidencia-414-2", ex.Message, "Fallo 2  generando disco liquidaciones para MUSAAT", False)
        End Try

    End Sub
End Class

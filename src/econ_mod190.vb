' Builds a yearly withholding summary per colegiado from the invoice table whose name ends in the
' chosen year, either as an Excel sheet filled from a template or as a fixed-width text file. Both
' buttons check that the year field holds four digits and then run the same grouped query: one row
' per colegiado with that year's total amount and total withholding, ordered by official number.
' The Excel path writes one sheet row per result, then totals. The text path reads the query
' twice: first to total the amounts for a header line, then to write one detail line per
' colegiado. Activating the form presets the company and, when it is empty, the year.
Imports System.IO
Public Class econ_mod190

    ''' <summary>
    ''' Runs on each activation, so the company name is reset every time and any edit to it is
    ''' overwritten, while the year is kept once it is filled.
    ''' </summary>
    Private Sub econ_Contabilidad_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        'DEVOLVEMOS VALOR A CMBEMPRESA
        cmbEmpresa.Text = "BELLAREX"
        ' Activated fires every time the form regains focus, so the year is only set to the
        ' server year minus one while the field is empty.
        If finicio.Text = "" Then
            finicio.Text = Year(G_FechaServidor_S) - 1
        End If
    End Sub



    Private Sub CmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdgenerar.Click
        ' The button named cmdgenerar leads to the Excel listing.
        imprimirlistado()
    End Sub

    ''' <summary>
    ''' Fills the '190' sheet of a copy of the template: company in B4, year in B5, detail rows from
    ''' row 11, then a totals row and a record-count row directly below the last detail row.
    ''' </summary>
    Private Sub imprimirlistado()
        ' The year is spliced into the table name and the date range, so anything other than four
        ' digits stops here, before the template is copied or the database is queried.
        If Not finicio.Text Like "####" Then
            MsgBox("Año no válido: " & finicio.Text)
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor
        Dim oExcel As Object
        Dim oBooks As Object
        Dim oSheets As Object
        Dim archivoexcel As String

        'COGEMOS LA PLANTILLA DE EXCEL
        archivoexcel = funcionesGenerales.CopiaPlantilla(G_PathReportsNET & "informacion_190.xls", "xls")
        Try
            'CARGAR DATASET CON DATOS DE VENTAS
            Dim tablaPresu As New DataTable
            Dim tablafacturas As New DataTable
            Dim cmsPresu As SqlClient.SqlCommand
            Dim contador As Integer
            Dim cont As Integer
            Dim importe As Double
            Dim sumaimporte As Double
            Dim cuotairpf As Double
            Dim sumacuotairpf As Double
            'creamos elobjeto
            oExcel = CreateObject("Excel.Application")
            ' Workbooks.Add with a file path creates a new workbook based on the copied template
            ' rather than editing that file.
            oBooks = oExcel.Workbooks.add(archivoexcel)
            oSheets = oExcel.Worksheets("190")
            contador = 0
            cont = 0
            importe = 0
            sumaimporte = 0
            cuotairpf = 0
            sumacuotairpf = 0
            ' Excel stays hidden while the cells are filled and is shown only once the totals and
            ' footers are in place.
            oExcel.Visible = False
            'OBTENEMOS LOS DATOS
            oSheets.Cells(4, 2) = cmbEmpresa.Text
            oSheets.Cells(5, 2) = finicio.Text

            'rellenamos las cabeceras
            Dim sSQL As String = " SELECT  CODCOLEGIADO, SUM(IMPORTE) as IMPORTE, SUM(irpf_VI/100*IMPORTE) AS SUMAIRPF,  ccolegiadooficial FROM FACTVISADOSPROPIETARIOS" & finicio.Text & ",colegiados " & _
              "Where codcolegiado=ccolegiado AND fecha>='01/01/" & finicio.Text & "' AND fecha<='31/12/" & finicio.Text & "' and importe>0 GROUP BY CODCOLEGIADO,ccolegiadooficial ORDER BY ccolegiadooficial"


            ' The query groups the year's positive-amount invoices by colegiado. SUMAIRPF adds
            ' each invoice's amount times its withholding percentage over 100, so 1000 at 15
            ' contributes 150.
            Dim cms As New SqlClient.SqlCommand(sSQL, cn)
            tablafacturas = New DataTable
            tablafacturas.Load(cms.ExecuteReader())
            tablafacturas.TableName = "TABLALECTURA"
            ' contador starts at 1, so the first result goes to sheet row 11 (contador + 10).
            ' After the loop it points to the row just below the last detail row.
            contador = 1
            Dim registro As DataRow
            If tablafacturas.Rows.Count > 0 Then
                For Each registro In tablafacturas.Rows
                    ' cont counts every result row, including those with code 0, and ends up as
                    ' the record count on the sheet.
                    cont = cont + 1
                    ' Rows with code 0 get no official number, DNI, name or postal code, but their
                    ' amounts are still written and totalled. Each of these columns comes from its
                    ' own lookup query.
                    If registro.Item("codcolegiado") <> 0 Then
                        oSheets.Cells(contador + 10, 1) = funcionesGenerales.LanzarSQL_String("Select CCOLEGIADOOFICIAL from colegiados where ccolegiado=" & registro.Item("codcolegiado"), "cn")
                        oSheets.Cells(contador + 10, 3) = funcionesGenerales.LanzarSQL_String("Select dni from colegiados where ccolegiado=" & registro.Item("codcolegiado"), "cn")
                        oSheets.Cells(contador + 10, 2) = funcionesGenerales.LanzarSQL_String("select nombre from colegiados where ccolegiado='" & registro.Item("codcolegiado") & "'", "cn")
                        oSheets.Cells(contador + 10, 5) = funcionesGenerales.LanzarSQL_String("select CP from colegiados where ccolegiado='" & registro.Item("codcolegiado") & "'", "cn")
                    End If

                    tablaPresu = Nothing
                    cmsPresu = Nothing
                    importe = registro.Item("importe")
                    ' Each row is rounded half-to-even to two decimals, and the running totals are
                    ' rounded again after each addition, so the totals match the sum of the
                    ' two-decimal values written to the cells.
                    importe = Math.Round(importe, 2, MidpointRounding.ToEven)
                    cuotairpf = registro.Item("SUMAIRPF")
                    cuotairpf = Math.Round(cuotairpf, 2, MidpointRounding.ToEven)
                    sumaimporte = sumaimporte + importe
                    sumaimporte = Math.Round(sumaimporte, 2, MidpointRounding.ToEven)
                    sumacuotairpf = sumacuotairpf + cuotairpf
                    sumacuotairpf = Math.Round(sumacuotairpf, 2, MidpointRounding.ToEven)
                    oSheets.Cells(contador + 10, 4) = importe
                    oSheets.Cells(contador + 10, 6) = cuotairpf

                    contador = contador + 1
                Next
            End If
            tablafacturas = Nothing
            cms = Nothing

            ' With three results in rows 11 to 13, contador ends at 4, so the bold totals go to
            ' row 14 and the record count goes to row 15, column C.
            oSheets.Cells(contador + 10, 4).Font.Bold = True
            oSheets.Cells(contador + 10, 6).Font.Bold = True
            oSheets.Cells(contador + 11, 4).Font.Bold = True

            oSheets.Cells(contador + 10, 2).Font.Bold = True
            oSheets.Cells(contador + 11, 3).Font.Bold = True
            oSheets.Cells(contador + 11, 2).Font.Bold = True
            oSheets.Cells(contador + 10, 4) = sumaimporte
            oSheets.Cells(contador + 10, 6) = sumacuotairpf
            oSheets.Cells(contador + 11, 3) = cont
            oSheets.Cells(contador + 10, 2) = "IMPORTE TOTAL"
            oSheets.Cells(contador + 11, 2) = "NÚMERO REGISTROS"
            oSheets.PageSetup.LeftFooter = "Fecha: &D &B&I"
            oSheets.PageSetup.RightFooter = "Página: &P de &N"
            oExcel.Visible = True

            Cursor = Cursors.Default
        Catch ex As Exception
            ' Any failure in the query or the Excel automation is reported with the copied file's
            ' path and logged, after the cursor is restored.
            Cursor = Cursors.Default
            MsgBox("No puede abrirse el fichero: " & archivoexcel)
            AlmacenarERROR("Incidencia-cc1", ex.Message, "econ_mod182 - CmdImprimir_Click", False)

        End Try
    End Sub

    Private Sub CmdListadoTXT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdListadoTXT.Click
        imprimirlistadoTXT()

    End Sub

    ''' <summary>
    ''' Writes modelo190.txt under G_HistoricosDiscos: one header line starting with "1" built from
    ''' the totals and from answers asked of the user, then one line starting with "2" per
    ''' colegiado. The file is then opened with its associated program.
    ''' </summary>
    Private Sub imprimirlistadoTXT()
        If Not finicio.Text Like "####" Then
            MsgBox("Año no válido: " & finicio.Text)
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor
        Dim lineanif As String 'A1
        Dim lineamodelo As String 'A
        Dim lineaejercio As String 'N
        Dim lineanifperceptor As String 'AN
        Dim lineablancos1 As String 'AN
        Dim linearetencion As String 'N
        Dim lineacodprovi As String
        Dim lineasituacion21 As String
        Dim lineanevpercep1 As String
        Dim lineasituacion22 As String
        Dim lineanevretencion1 As String
        Dim lineatiporenta2 As String
        Dim tindiprincipal As String
        Dim lineamovil As String
        Dim lineacodpostal As String
        Dim lineablancos2 As String
        Dim nif As String
        Dim lineaValue As Integer
        Dim linefactoruso1 As String
        Dim LINEASITUACION7 As String

        Dim lineaindicadordeclara As String
        Dim lineaintegro As String
        Dim lineanumretenciones As Integer
        Dim numintegro As String
        Dim numeradorusuario As Integer
        Dim valorintegro As Double
        Dim valorretenciones As Double
        Try
            Dim tabla As New DataTable
            Dim tablafacturas As New DataTable

            Dim contador As Integer
            Dim importe As Double
            Dim sumaimporte As Double
            Dim cuotairpf As Double
            Dim sumacuotairpf As Double
            Dim contcolegiados As Integer
            Dim numero As Integer
            Dim controlador As Integer
            contador = 0
            contcolegiados = 0
            importe = 0
            sumaimporte = 0
            numero = 0
            cuotairpf = 0
            sumacuotairpf = 0

            ' lineanif is the record type "2" that opens each detail line, and lineatiporenta2
            ' supplies the "G" that follows the postal prefix.
            lineanif = "2"
            lineamodelo = "190"
            lineaejercio = finicio.Text
            lineablancos1 = "                      00000      00000            "
            linearetencion = ""
            lineanifperceptor = "         "
            linefactoruso1 = ""
            lineacodprovi = ""
            lineatiporenta2 = "G"
            lineablancos2 = "     "
            lineasituacion21 = ""
            tindiprincipal = Space(9)
            lineanevpercep1 = ""
            lineasituacion22 = ""
            lineanevretencion1 = ""
            lineamovil = ""
            lineacodpostal = ""
            lineaValue = 0
            numeradorusuario = 0
            numintegro = ""
            lineanumretenciones = 0
            lineaintegro = ""
            lineaindicadordeclara = "F"
            controlador = 0
            valorintegro = 0
            valorretenciones = 0

            ' Only ALAVA fills tindiprincipal. For any other province it stays as nine blanks in
            ' the header.
            Select Case UCase(G_ProvinciaColegio)
                Case "ALAVA"
                    'telefono
                    tindiprincipal = "900000000"

                    lineacodpostal = PonerrellenocadDer(lineacodpostal, 13, " ")


            End Select
            ' This is the same grouped query as in the Excel listing: one row per colegiado with
            ' that year's amount and withholding totals.
            Dim sSQL As String = " SELECT  CODCOLEGIADO, SUM(IMPORTE) AS IMPORTE, SUM(irpf_VI/100*IMPORTE) AS SUMAIRPF,  ccolegiadooficial FROM FACTVISADOSPROPIETARIOS" & finicio.Text & ",colegiados " & _
               "Where codcolegiado=ccolegiado AND fecha>='01/01/" & finicio.Text & "' AND fecha<='31/12/" & finicio.Text & "' and importe>0 GROUP BY CODCOLEGIADO,ccolegiadooficial ORDER BY ccolegiadooficial"
            Dim cms As New SqlClient.SqlCommand(sSQL, cn)
            tablafacturas = New DataTable
            tablafacturas.Load(cms.ExecuteReader())
            tablafacturas.TableName = "TABLALECTURA"
            Dim nif2 As String
            Dim registro As DataRow
            nif = ""
            nif2 = ""
            ' The first pass only totals. Each row is rounded, added and re-rounded, and
            ' controlador counts the rows after which the running amount total is above zero.
            If tablafacturas.Rows.Count > 0 Then
                For Each registro In tablafacturas.Rows
                    importe = registro.Item("importe")
                    importe = Math.Round(importe, 2, MidpointRounding.ToEven)
                    cuotairpf = registro.Item("SUMAIRPF")
                    cuotairpf = Math.Round(cuotairpf, 2, MidpointRounding.ToEven)
                    ' Withholding is rounded on each row, as on the detail lines, before it is added.
                    sumacuotairpf = sumacuotairpf + cuotairpf
                    sumacuotairpf = Math.Round(sumacuotairpf, 2, MidpointRounding.ToEven)

                    sumaimporte = sumaimporte + importe
                    sumaimporte = Math.Round(sumaimporte, 2, MidpointRounding.ToEven)
                    If sumaimporte > 0 Then
                        controlador = controlador + 1
                    End If
                    ' nif and nif2 are overwritten on each row, so after the loop they hold the
                    ' final totals in cents, zero-padded to 15 digits (1234.56 gives
                    ' 000000000123456). With no rows they stay empty.
                    nif = Format(Math.Round(Math.Abs(sumaimporte), 2) * 100, "000000000000000")
                    nif2 = Format(Math.Round(Math.Abs(sumacuotairpf), 2) * 100, "000000000000000")


                Next
            End If
            tablafacturas = Nothing
            cms = Nothing

            'ESCRIBIMOS LA CABECERA
            FileSystem.FileOpen(10, G_HistoricosDiscos & "modelo190.txt", OpenMode.Output)

            ' File 10 was opened in Output mode, replacing any earlier modelo190.txt. The header
            ' is evaluated left to right, so the user is asked in turn for the support type
            ' (default C), the contact name (padded to 40), whether the declaration is
            ' complementary (C) or substitutive (S), both defaulting to No, and the previous
            ' declaration number (padded to 13 with zeros). The line ends with the row count in
            ' nine digits, a blank and both totals.
            PrintLine(10, "1" & lineamodelo & finicio.Text & G_CIFColegio & "ENTIDAD DECLARANTE DE EJEMPLO           " & UCase(InputBox("TIPO SOPORTE (C-CD,T-Telemática)", "Fichero IRPF", "C")) & tindiprincipal & PonerrellenocadDer(UCase(InputBox("PERSONA DE CONTACTO", "", "PEREZ GOMEZ LUCIA")), 40, " ") & "0000000000000" & IIf(MsgBox("¿Es una declaracion complementaria?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Fichero IRPF") = vbYes, "C", " ") & IIf(MsgBox("¿Es una declaracion sustitutiva?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Fichero IRPF") = vbYes, "S", " ") & PonerrellenocadIzq(UCase(InputBox("Inserte número de la declaración anterior, SÓLO EN EL CASO de COMPLEMENTARIA O SUSTITUTIVA")), 13, "0") & Format(controlador, "000000000") & " " & nif & nif2)

            'FIN CABECERA

            'recorremos el dataset para obtener la información para exportar

            cms = New SqlClient.SqlCommand(sSQL, cn)
            ' The same query runs again for the detail lines, because the first table was released
            ' after totalling.
            tablafacturas = New DataTable
            tablafacturas.Load(cms.ExecuteReader())
            tablafacturas.TableName = "TABLALECTURA"

            Dim nif3 As String
            Dim nif4 As String
            nif3 = ""
            nif4 = ""
            LINEASITUACION7 = ""
            If tablafacturas.Rows.Count > 0 Then
                For Each registro In tablafacturas.Rows
                    importe = registro.Item("importe")
                    cuotairpf = registro.Item("SUMAIRPF")

                    lineanifperceptor = "         "
                    ' Despite its name, linearetencion holds the colegiado's DNI, padded to nine
                    ' characters with zeros. lineanifperceptor is reset to nine blanks on each
                    ' row.
                    linearetencion = PonerrellenocadIzq(LanzarSQL_String("Select dni from colegiados where ccolegiado=" & registro.Item("codcolegiado"), "cn"), 9, "0") 'N
                    ' Commas are stripped from the name before it is padded to 40 characters.
                    linefactoruso1 = PonerrellenocadDer(Replace(LanzarSQL_String("select nombre from colegiados where ccolegiado='" & registro.Item("codcolegiado") & "'", "cn"), ",", ""), 40, " ") 'AN

                    ' Takes the first two characters of the postal code after it has been padded
                    ' to five characters with zeros.
                    lineacodprovi = Mid(PonerrellenocadIzq(LanzarSQL_String("select CP from colegiados where ccolegiado='" & registro.Item("codcolegiado") & "'", "cn"), 5, "0"), 1, 2) 'N
                    ' Detail amounts use 13 digits, against 15 in the header. Each is the absolute
                    ' value rounded to cents, so 250.4 gives 0000000025040.
                    nif3 = Format(Math.Round(Math.Abs(importe), 2) * 100, "0000000000000")
                    nif4 = Format(Math.Round(Math.Abs(cuotairpf), 2) * 100, "0000000000000")
                    ' Fixed filler after the amounts: zero-filled fields, nine blanks, more zeros
                    ' and 246 trailing spaces, the same for every row.
                    LINEASITUACION7 = "0000000000000000000000000000000000000000000000000" & Space(9) & "0000000000000000000000000000000000000000000000000000000000000000000000000000000000000000" & _
                                        (Space(246))


                    ' Detail layout: type 2, model, year, CIF, DNI, nine blanks, name,
                    ' two-character postal prefix, G, "01 ", amount, withholding, a blank, then
                    ' the filler.
                    PrintLine(10, lineanif & lineamodelo & finicio.Text & G_CIFColegio & linearetencion & lineanifperceptor & linefactoruso1 & lineacodprovi & lineatiporenta2 & "01 " & nif3 & nif4 & " " & LINEASITUACION7)


                Next
            End If
            'FILE CLOSE
            tablafacturas = Nothing
            cms = Nothing
            ' The file is closed before Process.Start hands it to the program associated with .txt
            ' files.
            FileSystem.FileClose(10)

            Process.Start(G_HistoricosDiscos & "modelo190.txt")
            Cursor = Cursors.Default
        Catch ex As Exception
            ' Closing file 10 here releases it when the failure came after it was opened. Unlike
            ' the Excel path, the message shows the exception text.
            FileSystem.FileClose(10)
            Cursor = Cursors.Default
            MsgBox("No puede abrirse el fichero: " & ex.Message)
            AlmacenarERROR("Incidencia-cc1", ex.Message, "econ_mod182 - CmdImprimir_Click", False)
        End Try
    End Sub

End Class

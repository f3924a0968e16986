' Builds two remittance reports as Excel workbooks, both started from a template in the reports
' folder, with the filters read from the form's controls. F_Listado_NumFechaRemesa uses ClosedXML
' to group paid remittances between two dates into one line each, then saves the copy to a
' temporary file and opens it. F_Listado_x_NumRemesa_desHuso drives Excel through COM Interop to
' list every receipt of one remittance, looking up the payer's name, DNI and account for each one.
' Both need the shared connection cn to be open already, and both log failures through
' AlmacenarERROR.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Drawing.Text

Partial Public Class fListadosEntreFechas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lists paid remittances in the date range, one line per remittance, with a closing total row.
    ''' </summary>
    Private Sub F_Listado_NumFechaRemesa()
        Try
            Dim dTabla = New DataTable
            Dim comando As SqlCommand
            Dim p As Integer = 1
            Dim file As String

            'Declarar un libro
            Dim workbookE As ClosedXML.Excel.XLWorkbook = New ClosedXML.Excel.XLWorkbook(variables.G_PathReportsNET & "plant_a4_ver.xlsx")
            'Referirnos a una de las hojas de las que consta el libro
            Dim pagina As ClosedXML.Excel.IXLWorksheet
            ' The template must contain a sheet named "Hoja1"; if it doesn't, the exception goes
            ' to the Catch below.
            pagina = workbookE.Worksheets.Worksheet("Hoja1")

            Dim empresa As String
            Dim ImporteTotal As Double = 0
            Dim QueSQL As String

            lblPG_mensaje.Text = ""
            lblPG_mensaje.Visible = True

            ' Maps the company chosen in the combo to the value stored in RCuentaSalida; any other
            ' text, including an empty one, means no company filter.
            If cmbEmpresa.Text = "COAAT" Then
                empresa = "COLEGIO1"
            ElseIf cmbEmpresa.Text = "AGENCIA" Then
                empresa = "COLEGIO2"
            ElseIf cmbEmpresa.Text = "FUNDACION" Then
                empresa = "COLEGIO3"
            Else
                empresa = "TODAS"
            End If

            'Preparar consulta
            QueSQL = "select RNumRemesa, RFechapago, Rbanco, RCuentaSalida, sum(RImporte) as ImporteRemesa from Remesas where Rfechapago >= @FechaInicial and rfechapago <= @FechaFinal and rPagado='true'"

            If empresa <> "TODAS" Then
                QueSQL = QueSQL & " and rcuentasalida = @Empresa"
            End If

            ' A number in the parameter box narrows the query to that remittance; otherwise every
            ' remittance with a number above zero in the range is included. Both branches group by
            ' number, date, bank and account, so ImporteRemesa is the sum of that remittance's
            ' receipts.
            If PGtxtParametro1.Text <> "" And IsNumeric(PGtxtParametro1.Text) = True Then
                'Hay número de remesa
                QueSQL = QueSQL & " and RNumRemesa=@NumRemesa GROUP BY RNumRemesa, RFechapago, Rbanco, RCuentaSalida ORDER BY Rfechapago"
            Else
                'No hay número de remesa, todos entre fechas indicadas
                QueSQL = QueSQL & " and RNumRemesa > 0 GROUP BY RNumRemesa, RFechapago, Rbanco, RCuentaSalida ORDER BY Rfechapago"
            End If

            Me.Cursor = Cursors.WaitCursor

            dTabla.TableName = "TablaLectura"
            ' All four parameters are always added, even when the built SQL does not use @Empresa
            ' or @NumRemesa.
            comando = New SqlCommand(QueSQL, cn)
            comando.Parameters.AddWithValue("@FechaInicial", DtpFinicial.Value)
            comando.Parameters.AddWithValue("@FechaFinal", DtpFfinal.Value)
            comando.Parameters.AddWithValue("@Empresa", empresa)
            comando.Parameters.AddWithValue("@NumRemesa", PGtxtParametro1.Text)
            dTabla.Load(comando.ExecuteReader())

            ' With no rows nothing is saved or opened, and only the message label changes.
            If dTabla.Rows.Count > 0 Then

                'Añadimos la cabecera
                pagina.Cell("A3").Value = "Nº Remesa"
                pagina.Cell("B3").Value = "Fecha"
                pagina.Cell("C3").Value = "Banco"
                pagina.Cell("D3").Value = "Empresa"
                pagina.Cell("E3").Value = "Importe Total"

                Dim q As Integer = 4
                For Each row As DataRow In dTabla.Rows
                    'recorrer y poner el resto de filas y añadir datos

                    'Creamos una introducción con el prefijo del archivo
                    If q = 4 Then
                        ' Written only on the first pass because q is 4 only before the first
                        ' increment, so the title appears once and only when there is data.
                        pagina.Cell("A2").Value = "LISTADO REMESA BANCARIA " & Date.Now.ToString("dd/MM/yyyy")
                    End If

                    pagina.Cell(q, 1).Value = row("RNumRemesa")
                    pagina.Cell(q, 2).Value = row("RFechaPago")
                    pagina.Cell(q, 3).Value = row("rbanco")
                    ' A RCuentaSalida value that matches none of the three codes leaves the
                    ' company cell empty.
                    If row("RCuentaSalida").Equals("COLEGIO1") Then
                        pagina.Cell(q, 4).Value = "COAAT"
                    ElseIf row("RCuentaSalida").Equals("COLEGIO2") Then
                        pagina.Cell(q, 4).Value = "AGENCIA"
                    ElseIf row("RCuentaSalida").Equals("COLEGIO3") Then
                        pagina.Cell(q, 4).Value = "FUNDACION"
                    End If

                    'Números decimales
                    pagina.Cell(q, 5).Value = row("ImporteRemesa")
                    pagina.Cell(q, 5).Style.NumberFormat.Format = ("#,##0.00")

                    ' ImporteTotal adds up the grouped sums, so it equals the sum of every
                    ' selected receipt.
                    ImporteTotal = ImporteTotal + row("ImporteRemesa")
                    q = q + 1

                    p = 0
                Next

                'Añadir fila de total
                pagina.Range("D" & q + 1 & ":E" & q + 1).Merge()
                pagina.Range("D" & q + 1 & ":E" & q + 1).Style.Font.Bold = True
                pagina.Range("D" & q + 1 & ":F" & q + 1).Style.Font.FontSize = 10
                pagina.Cell("D" & q + 1).Value = "Total Remesado ="
                pagina.Cell("F" & q + 1).Value = ImporteTotal
                pagina.Cell("F" & q + 1).Style.NumberFormat.Format = ("#,##0.00")

                'Cambiar color de fondo a la fila del total
                pagina.Range("D" & q + 1 & ":F" & q + 1).Style.Fill.BackgroundColor = ClosedXML.Excel.XLColor.BeauBlue
                pagina.Range("D" & q + 1 & ":F" & q + 1).Style.Font.FontColor = ClosedXML.Excel.XLColor.White

                ' The template is never overwritten: SaveAs writes a copy to the new temporary
                ' path, and Process.Start opens it with the program associated with .xlsx.
                file = funcionesGenerales.NuevoFicheroTemporal("xlsx") 'implementacion carpeta temporal

                workbookE.SaveAs(file)
                System.Diagnostics.Process.Start(file)
            Else
                lblPG_mensaje.Text = "¡¡ No existen recibos para el filtro seleccionado !!"
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            AlmacenarERROR("Incidencia-23", ex.Message, "Flistadosentrefechas-Flistado_x_NumRemesa", False)
        End Try
        ' Runs after both the normal and the error paths, so the wait cursor is always cleared.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Lists every receipt of one remittance in an Interop Excel instance that is left visible to
    ''' the user. It runs only when the parameter box holds a number.
    ''' </summary>
    Private Sub F_Listado_x_NumRemesa_desHuso()
        Dim excelApp As Microsoft.Office.Interop.Excel.Application = Nothing
        Try
            Dim dTabla = New DataTable
            Dim dTablaTemp = New DataTable
            Dim comando, comando2 As SqlCommand
            Dim p As Integer = 1

            Dim pagina As Microsoft.Office.Interop.Excel.Worksheet
            Dim lbro As Microsoft.Office.Interop.Excel.Workbook
            Dim fila As Microsoft.Office.Interop.Excel.Range
            Dim esHuso As Boolean = False
            Dim linea As Integer
            Dim QueSQL As String
            Dim ImporteTotal As Double = 0

            lblPG_mensaje.Text = ""
            lblPG_mensaje.Visible = True

            QueSQL = "Select * from Remesas where RFechaPago between "

            ' Without a valid number, nothing is queried and only the warning in the final Else is
            ' shown. The date-range SQL assigned above is replaced here.
            If PGtxtParametro1.Text <> "" And IsNumeric(PGtxtParametro1.Text) = True Then
                'Hay número de remesa
                QueSQL = "Select * from Remesas where RNumRemesa=@NumRemesa ORDER BY ROrigen,Rcliente"

                Me.Cursor = Cursors.WaitCursor

                dTabla.TableName = "TablaLectura"

                comando = New SqlCommand(QueSQL, cn)
                comando.Parameters.AddWithValue("@NumRemesa", PGtxtParametro1.Text)

                dTabla.Load(comando.ExecuteReader())
                If dTabla.Rows.Count > 0 Then

                    'Abrimos libro excel existente
                    excelApp = New Microsoft.Office.Interop.Excel.Application
                    ' Workbooks.Add creates a new workbook from the .xls template, so the template
                    ' file itself is not changed. A width of 0 hides column A.
                    lbro = excelApp.Workbooks.Add(G_PathReportsNET & "plant_a4_ver.xls")
                    pagina = lbro.ActiveSheet
                    pagina.Columns("A:A").ColumnWidth = 0
                    pagina.Columns("B:B").ColumnWidth = 7
                    pagina.Columns("C:C").ColumnWidth = 40
                    pagina.Columns("D:D").ColumnWidth = 11
                    pagina.Columns("E:E").ColumnWidth = 21
                    pagina.Columns("F:F").ColumnWidth = 7
                    pagina.Columns("G:G").ColumnWidth = 9

                    'Línea donde comenzar a escribir, va incrementando de 2 en 2
                    linea = 5

                    ' Each receipt takes two sheet rows: the data at linea and its joined concepts
                    ' at linea + 1. That is why linea moves up by 2 after each receipt.
                    For Each row As DataRow In dTabla.Rows
                        'recorrer y poner el resto de filas y añadir datos

                        'Creamos una introducción con el prefijo del archivo
                        If p = 1 Then
                            fila = pagina.Range("B3")
                            fila.Font.Size = 12
                            fila.Font.Bold = True
                            fila.Value = "LISTADO REMESA BANCARIA " & Date.Now.ToString("dd/MM/yyyy") & " Remesa Nº " & row("RNumRemesa")

                            fila = pagina.Range("B3", "G4")
                            fila.Font.Name = "Arial"
                            fila.EntireRow.AutoFit()
                            fila.BorderAround(, Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin)
                            fila.Interior.Color = G_ColorAzulClaro
                            pagina.Cells(4, 2) = "COD"
                            pagina.Cells(4, 3) = "Colegiado"
                            pagina.Cells(4, 4) = "CIF"
                            pagina.Cells(4, 5) = "CC"
                            pagina.Cells(4, 6) = "Recibo"
                            pagina.Cells(4, 7) = "TOTAL"
                        End If


                        ' ROrigen null or 0 means the payer is a client, looked up in Clientes by
                        ' Rcliente. Any other value is looked up in Colegiados by ROrigen itself.
                        If IsDBNull(row("ROrigen")) OrElse row("ROrigen") = 0 Then
                            'Es cliente
                            esHuso = True
                            QueSQL = "SELECT Nombre, DNI, CCAbonos FROM Clientes WHERE CCliente=@Codigo"
                        Else
                            'Es colegiado
                            esHuso = False
                            QueSQL = "SELECT Nombre, DNI, CCAbonos FROM Colegiados WHERE CColegiado=@Codigo"
                        End If

                        ' A fresh table for each receipt keeps the previous receipt's lookup rows
                        ' from being reused.
                        dTablaTemp = Nothing
                        dTablaTemp = New DataTable

                        dTablaTemp.TableName = "tablalecturatemp"
                        comando2 = New SqlCommand(QueSQL, cn)
                        If esHuso = True Then
                            comando2.Parameters.AddWithValue("@Codigo", row("Rcliente"))
                        Else
                            comando2.Parameters.AddWithValue("@Codigo", row("ROrigen"))
                        End If

                        dTablaTemp.Load(comando2.ExecuteReader())
                        Dim conceptos As String

                        ' The rows are written only when the lookup returns something. With no
                        ' match, the two rows stay blank and the amount is not added to the total.
                        ' Several matches would write over the same pair of rows.
                        For Each rowt As DataRow In dTablaTemp.Rows
                            'recorrer y poner el resto de filas y añadir datos
                            conceptos = ""
                            pagina.Range("B" & linea & ":" & "G" & linea).Font.Size = 10
                            'Si es cliente, poner el Código del cliente, si es colegiado su número oficial
                            If esHuso = True Then
                                pagina.Cells(linea, 2).Value = row("Rcliente")
                            Else
                                ' For members, column B shows ROrigenOficial instead of the code
                                ' used for the lookup.
                                pagina.Cells(linea, 2).Value = row("ROrigenOficial")
                            End If
                            pagina.Cells(linea, 3) = rowt("Nombre")
                            pagina.Cells(linea, 4) = rowt("DNI")
                            pagina.Range("E" & linea).Font.Size = 8
                            pagina.Cells(linea, 5) = rowt("CCAbonos")
                            pagina.Cells(linea, 6) = row("Rclave")
                            pagina.Cells(linea, 7) = row("RImporte")
                            ' This applies the number format to the whole of column G on every
                            ' row, which also covers the total written at the end.
                            pagina.Range("G" & linea).EntireColumn.NumberFormat = "##,##0.00"
                            ImporteTotal = ImporteTotal + row("RImporte")

                            ' Joins the non-null Rconcepto1 to Rconcepto5 values with " ** ". For
                            ' example, concepto1 "A" and concepto3 "C" give "A ** C". If concepto1
                            ' is null but concepto2 is "B", the text starts with " ** B".
                            If Not IsDBNull(row("Rconcepto1")) Then
                                conceptos = conceptos & row("Rconcepto1")
                            End If

                            If Not IsDBNull(row("Rconcepto2")) Then
                                conceptos = conceptos & " ** " & row("Rconcepto2")
                            End If

                            If Not IsDBNull(row("Rconcepto3")) Then
                                conceptos = conceptos & " ** " & row("Rconcepto3")
                            End If

                            If Not IsDBNull(row("Rconcepto4")) Then
                                conceptos = conceptos & " ** " & row("Rconcepto4")
                            End If

                            If Not IsDBNull(row("Rconcepto5")) Then
                                conceptos = conceptos & " ** " & row("Rconcepto5")
                            End If


                            ' The concepts row is merged across B:F. The styling of B:G that
                            ' follows sets size 8, overriding the 10 set here, and fills the row
                            ' light blue.
                            fila = pagina.Range("B" & linea + 1 & ":" & "F" & linea + 1)
                            fila.Merge(True)
                            fila.Font.Size = 10
                            fila.Font.Name = "Arial"

                            fila = pagina.Range("B" & linea + 1 & ":" & "G" & linea + 1)
                            fila.Font.Size = 8
                            fila.Font.Name = "Arial"
                            fila.Interior.Color = G_ColorAzulClaro

                            pagina.Cells(linea + 1, 2) = conceptos

                        Next

                        linea = linea + 2

                        p = 0
                    Next

                    ' As in the other listing, linea is already past the last pair of rows, so the
                    ' total lands one row lower. For example, two receipts use rows 5 to 8, linea
                    ' ends at 9, and the total is on row 10.
                    fila = pagina.Range("E" & linea + 1 & ":" & "F" & linea + 1)
                    fila.Merge(True)
                    fila = pagina.Range("E" & linea + 1 & ":" & "G" & linea + 1)
                    fila.Font.Bold = True
                    fila.Font.Size = 10
                    fila.Font.Name = "Arial"
                    fila.HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight
                    pagina.Cells(linea + 1, 5) = "Total Remesado ="
                    pagina.Cells(linea + 1, 7) = ImporteTotal
                    pagina.Range("G" & linea + 1).EntireColumn.NumberFormat = "##,##0.00"

                    'Visualizar excel
                    excelApp.Visible = True
                    'se libera el objeto
                    lbro = Nothing
                    excelApp = Nothing

                    lblPG_mensaje.Text = "Listado Generado, abra el excel"
                Else
                    lblPG_mensaje.Text = "¡¡ No existen recibos para la remesa " & PGtxtParametro1.Text & " !!"
                End If
            Else
                lblPG_mensaje.Text = "¡¡ Debe escribir un número de remesa válido !!"
            End If


        Catch ex As Exception
            ' excelApp is still Nothing if the error happened before Excel was created, or after
            ' the references were dropped on success.
            CerrarExcel(excelApp)
            MsgBox(ex.Message)
            AlmacenarERROR("Incidencia-23", ex.Message, "Flistadosentrefechas-Flistado_x_NumRemesa", False)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

End Class

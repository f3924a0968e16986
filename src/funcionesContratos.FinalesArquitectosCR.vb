' Builds an Excel report of contracts whose certificate date lies between the two given values and
' whose author reference is 'Arquitecto'. It starts Excel through late-bound COM, writes a title
' block and a header row, runs one parameterized query, and writes one worksheet row for each
' result row. If the query returns nothing, or any step throws, Excel is closed through
' CerrarExcel. Otherwise the workbook is left visible for the user.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html

Partial Module funcionesContratos

    Public Sub imprimir_FinalesArquitectos_CR(vFInicio As String, vFFinal As String)
        Dim ObjetoExcel As Object = Nothing
        Try
            Dim fila As Integer = 1
            ' The names are swapped against Excel's Cells(row, column): columna is the row index,
            ' starting at 7 just below the header row 6, and fila is the column index.
            Dim columna As Integer = 7
            ObjetoExcel = CreateObject("Excel.Application")
            Dim ObjetoLibro As Object = ObjetoExcel.Workbooks.Add()
            Dim ObjetoHoja As Object = ObjetoLibro.ActiveSheet()
            ObjetoHoja.Cells(3, 1).Font.Bold = True
            ObjetoHoja.Cells(3, 1).Font.Size = 12
            ObjetoHoja.Cells(3, 1).Value = "FINALES DE OBRA LLEVADOS AL COLEGIO DE ARQUITECTOS"
            ObjetoHoja.Cells(4, 1).Font.Bold = True
            ObjetoHoja.Cells(4, 1).Font.Size = 12
            ObjetoHoja.Cells(4, 1).Value = "Fecha Certificado desde " & vFInicio & " hasta " & vFFinal

            With ObjetoHoja
                .Cells(6, 1).Value = "Expte"
                .Cells(6, 2).Value = "Fch. C. Arq."
                .Cells(6, 3).Value = "Cliente"
                .Cells(6, 4).Value = "Colegiados"
                .Cells(6, 5).Value = "Arquitecto"
            End With
            ObjetoHoja.Range("A6:E6").Font.Bold = True
            Dim sql As String
            ' Joins contracts to their owner through CONTRATADOPOR and to members through
            ' CONTRATOSCOLEGIADOS, so a contract with several matching members yields one row for
            ' each, and results come sorted by certificate date.
            sql = "select CodVisado, FechaCertificado, propietarios.Nombre as cliente, colegiados.Nombre as colegiado, AutorArquitecto " & _
            "from contratos, propietarios, CONTRATADOPOR, CONTRATOSCOLEGIADOS, colegiados " & _
            "where FechaCertificado between @desde and @hasta" & _
            " and CODPROPIETARIO= CporPROPIETARIO AND CPorContrato = NContrato and NContrato = CNContrato " & _
            "AND CCColegiado = COLEGIADOS.CColegiado and RefAutor = 'Arquitecto' order by FechaCertificado"

            Dim dt As New DataTable
            Dim cm As New SqlClient.SqlCommand(sql, cn)
            cm.Parameters.AddWithValue("@desde", vFInicio)
            cm.Parameters.AddWithValue("@hasta", vFFinal)
            dt.Load(cm.ExecuteReader)
            ' An empty result closes the still hidden Excel instance and returns before any data
            ' row is written.
            If dt.Rows.Count = 0 Then
                MsgBox("No existe ningún final de obra entre las fechas " & vFInicio & " y " & vFFinal & " con esas condiciones")
                CerrarExcel(ObjetoExcel)
                Exit Sub
            End If

            ' A null field leaves its cell empty, but fila still advances so the values after it
            ' stay under their headers.
            For Each reg As DataRow In dt.Rows
                If Not IsDBNull(reg.Item("CodVisado")) Then
                    ObjetoHoja.Cells(columna, fila).Value = reg.Item("CodVisado")
                End If
                fila += 1
                If Not IsDBNull(reg.Item("FechaCertificado")) Then
                    ObjetoHoja.Cells(columna, fila).Value = reg.Item("FechaCertificado")
                End If
                fila += 1
                If Not IsDBNull(reg.Item("cliente")) Then
                    ObjetoHoja.Cells(columna, fila).Value = reg.Item("cliente")
                End If
                fila += 1
                If Not IsDBNull(reg.Item("colegiado")) Then
                    ObjetoHoja.Cells(columna, fila).Value = reg.Item("colegiado")
                End If
                fila += 1
                If Not IsDBNull(reg.Item("AutorArquitecto")) Then
                    ObjetoHoja.Cells(columna, fila).Value = reg.Item("AutorArquitecto")
                End If
                fila += 1
                ' Resets to column A and moves one row down, so the third record lands in row 9,
                ' columns A to E.
                fila = 1 : columna = columna + 1
            Next

            ObjetoExcel.Columns("A:A").ColumnWidth = 12
            ObjetoExcel.Columns("B:E").AutoFit()
            ObjetoExcel.Visible = True

            ' Only the references are dropped; Excel stays open and visible for the user.
            ObjetoLibro = Nothing
            ObjetoExcel = Nothing

        Catch ex As Exception
            MsgBox("Error al crear excel " & ex.Message)
            ' Logs the failure under a fixed incident code, then closes Excel as on the
            ' empty-result path.
            AlmacenarERROR("Incidencia-308", "Error al crear excel" & ex.Message, "imprimir_FinalesArquitectos", False)
            CerrarExcel(ObjetoExcel)
            Exit Sub
        End Try
    End Sub


End Module

' Builds an Excel listing of professionals from one extranet table by opening a new workbook from
' a report template through late-bound COM automation and filling it row by row. The table name
' sets the title text and the use of columns H to P: province flags for "ite" and "particulares",
' three merged city blocks for "cee" and "peritosO", and cleared formats for "peritosJ",
' "peritosC" and "peritosN". Each record's surnames are split in two, its DNI is looked up in the
' colegiados table, and the row is written from sheet row 6 down. On success Excel is left visible
' for the user; on any error the cursor is reset, Excel is passed to CerrarExcel and the incident
' is logged.
Imports System.Data.SqlClient
Partial Module funcionesAgentes
    ''' <summary>
    ''' FormularioOrigen is typed as Object, so Cursor is resolved at run time; the cursor is set
    ''' back to default on both the success path and the error path.
    ''' </summary>
    Sub generar_ListadoBolsaBU(ByVal tabla As String, ByVal FormularioOrigen As Object)
        FormularioOrigen.Cursor = Cursors.WaitCursor
        ' These are declared outside the Try so that the Catch block can still pass oExcelApp to
        ' CerrarExcel.
        Dim oExcelApp, oWorkBook, oWorkSheet As Object
        Try
            Dim apellido1 As String, apellido2 As String
            oExcelApp = CreateObject("Excel.Application")
            ' Workbooks.Add with a file path creates a new workbook based on that file, so the
            ' template itself is not written to.
            oWorkBook = oExcelApp.Workbooks.Add(G_PathReportsNET & "bolsa_listados.xls")
            oWorkSheet = oWorkBook.ActiveSheet

            ' Data starts at sheet row 6, because rows 1 to 5 hold the title, the college name and
            ' the column headers.
            Dim fila As Integer = 6
            Dim i As Int64
            Dim cadena1, sqlstring As String
            Dim mDataTable As New DataTable
            Dim Apellidos As String
            Dim resultado As String
            mDataTable.TableName = "TablaLectura"
            ' Ordering by the full apellidos text makes the listing alphabetical by first surname.
            sqlstring = "select * from " & tabla & " order by apellidos"
            Dim sqlComand As SqlClient.SqlCommand = New SqlClient.SqlCommand(sqlstring, cnExtranet)
            ' Load reads the whole result set into memory before any cell is written, so no reader
            ' stays open while the per-row DNI lookups run.
            mDataTable.Load(sqlComand.ExecuteReader())
            cadena1 = "PROFESIONALES QUE SOLICITAN SU INCLUSIÓN EN LA LISTA "
            ' Any other table name leaves the template's title and header cells untouched, but its
            ' rows are still written below.
            Select Case tabla
                Case "peritosJ"
                    oWorkSheet.Cells(1, 1).Value = cadena1 & "BELLAREX BURGOS"
                    ' This clears the formatting of the location columns, which these lists do not
                    ' fill.
                    oWorkSheet.Range("H1:P301").ClearFormats
                Case "peritosC"
                    oWorkSheet.Cells(1, 1).Value = cadena1 & "DIPUTACIÓN PROVINCIAL"
                    oWorkSheet.Range("H1:P301").ClearFormats
                Case "ite"
                    oWorkSheet.Cells(1, 1).Value = cadena1 & "JUZGADOS"
                    oWorkSheet.Cells(4, 8).Value = "Provincia/Provincias en que desee participar (marcar con una X)"
                    oWorkSheet.Cells(5, 8).Value = "Ávila"
                    oWorkSheet.Cells(5, 9).Value = "Burgos"
                    oWorkSheet.Cells(5, 10).Value = "León"
                    oWorkSheet.Cells(5, 11).Value = "Palencia"
                    oWorkSheet.Cells(5, 12).Value = "Salamanca"
                    oWorkSheet.Cells(5, 13).Value = "Segovia"
                    oWorkSheet.Cells(5, 14).Value = "Soria"
                    oWorkSheet.Cells(5, 15).Value = "Valladolid"
                    oWorkSheet.Cells(5, 16).Value = "Zamora"
                Case "cee"
                    oWorkSheet.Cells(1, 1).Value = cadena1 & "AYUNTAMIENTO BURGOS"
                    ' Each city takes a block of three merged columns (H-J, K-M, N-P), so the
                    ' labels go in the first cell of each block: columns 8, 11 and 14.
                    oWorkSheet.Range("H5:J5").Merge
                    oWorkSheet.Range("K5:M5").Merge
                    oWorkSheet.Range("N5:P5").Merge
                    oWorkSheet.Cells(4, 8).Value = "Ciudad/Ciudades en que desee participar (marcar con una X)"
                    oWorkSheet.Cells(5, 8).Value = "Aranda de Duero"
                    oWorkSheet.Cells(5, 11).Value = "Burgos"
                    oWorkSheet.Cells(5, 14).Value = "Miranda de Ebro"
                Case "particulares"
                    oWorkSheet.Cells(1, 1).Value = cadena1 & "JUNTA CYL"
                    oWorkSheet.Cells(4, 8).Value = "Provincia/Provincias en que desee participar (marcar con una X)"
                    oWorkSheet.Cells(5, 8).Value = "Ávila"
                    oWorkSheet.Cells(5, 9).Value = "Burgos"
                    oWorkSheet.Cells(5, 10).Value = "León"
                    oWorkSheet.Cells(5, 11).Value = "Palencia"
                    oWorkSheet.Cells(5, 12).Value = "Salamanca"
                    oWorkSheet.Cells(5, 13).Value = "Segovia"
                    oWorkSheet.Cells(5, 14).Value = "Soria"
                    oWorkSheet.Cells(5, 15).Value = "Valladolid"
                    oWorkSheet.Cells(5, 16).Value = "Zamora"
                Case "peritosO"
                    oWorkSheet.Cells(1, 1).Value = cadena1 & "CONSUMO"
                    oWorkSheet.Range("H5:J5").Merge
                    oWorkSheet.Range("K5:M5").Merge
                    oWorkSheet.Range("N5:P5").Merge
                    oWorkSheet.Cells(4, 8).Value = "Ciudad/Ciudades en que desee participar (marcar con una X)"
                    oWorkSheet.Cells(5, 8).Value = "Aranda de Duero"
                    oWorkSheet.Cells(5, 11).Value = "Burgos"
                    oWorkSheet.Cells(5, 14).Value = "Miranda de Ebro"
                Case "peritosN"
                    oWorkSheet.Cells(1, 1).Value = cadena1 & "NOTARIALES"
                    oWorkSheet.Range("H1:P301").ClearFormats
            End Select

            oWorkSheet.Cells(2, 3).Value = G_NombreColegio
            For Each fila5 As DataRow In mDataTable.Rows
                Apellidos = Trim(fila5.Item("apellidos"))
                ' InStr gives the 1-based position of the first space, so i is the length of the
                ' first surname. For example, "GARCIA LOPEZ" gives InStr 7 and i 6, so apellido1
                ' is "GARCIA" and apellido2, taken from position 8, is "LOPEZ". With no space
                ' InStr returns 0, i becomes -1, and the whole text goes into apellido1.
                i = InStr(1, Apellidos, " ") - 1
                If i > 0 Then
                    apellido1 = Mid(Apellidos, 1, i)
                    ' Everything after the first space, including any further words, goes into the
                    ' second-surname column.
                    apellido2 = Mid(Apellidos, i + 2)
                Else
                    apellido1 = Apellidos
                    apellido2 = ""
                End If

                oWorkSheet.Cells(fila, 1) = apellido1
                oWorkSheet.Cells(fila, 2) = apellido2
                oWorkSheet.Cells(fila, 3).Value = fila5.Item("nombre")
                ' Single quotes in ccolegiadooficial are doubled, so the value stays inside the
                ' SQL string literal of the DNI lookup.
                resultado = LanzarSQL_String("select dni from colegiados where ccolegiadooficial = '" & Replace(fila5.Item("ccolegiadooficial").ToString(), "'", "''") & "'", "cn")
                oWorkSheet.Cells(fila, 4).Value = resultado
                oWorkSheet.Cells(fila, 5).Value = fila5.Item("e-mail")
                oWorkSheet.Cells(fila, 6).Value = fila5.Item("direccion") & " " & fila5.Item("cp") & " " & fila5.Item("poblacion") & " - " & fila5.Item("provincia")
                oWorkSheet.Cells(fila, 7).Value = fila5.Item("movil")

                If tabla = "ite" Or tabla = "particulares" Then
                    ' A selected place is stored as the string "1". DBNull is checked first
                    ' because comparing DBNull to a string with = would raise an error under late
                    ' binding.
                    If Not IsDBNull(fila5.Item("avila")) Then
                        If fila5.Item("avila") = "1" Then
                            oWorkSheet.Cells(fila, 8).Value = "X"
                        End If
                    End If
                    If Not IsDBNull(fila5.Item("burgos")) Then
                        If fila5.Item("burgos") = "1" Then
                            oWorkSheet.Cells(fila, 9).Value = "X"
                        End If
                    End If
                    If Not IsDBNull(fila5.Item("leon")) Then
                        If fila5.Item("leon") = "1" Then
                            oWorkSheet.Cells(fila, 10).Value = "X"
                        End If
                    End If
                    If Not IsDBNull(fila5.Item("palencia")) Then
                        If fila5.Item("palencia") = "1" Then
                            oWorkSheet.Cells(fila, 11).Value = "X"
                        End If
                    End If
                    If Not IsDBNull(fila5.Item("salamanca")) Then
                        If fila5.Item("salamanca") = "1" Then
                            oWorkSheet.Cells(fila, 12).Value = "X"
                        End If
                    End If
                    If Not IsDBNull(fila5.Item("segovia")) Then
                        If fila5.Item("segovia") = "1" Then
                            oWorkSheet.Cells(fila, 13).Value = "X"
                        End If
                    End If
                    If Not IsDBNull(fila5.Item("soria")) Then
                        If fila5.Item("soria") = "1" Then
                            oWorkSheet.Cells(fila, 14).Value = "X"
                        End If
                    End If
                    If Not IsDBNull(fila5.Item("valladolid")) Then
                        If fila5.Item("valladolid") = "1" Then
                            oWorkSheet.Cells(fila, 15).Value = "X"
                        End If
                    End If
                    If Not IsDBNull(fila5.Item("zamora")) Then
                        If fila5.Item("zamora") = "1" Then
                            oWorkSheet.Cells(fila, 16).Value = "X"
                        End If
                    End If
                End If
                ' The flag columns here are duero, burgos and ebro, matching the three city labels
                ' written in row 5.
                If tabla = "cee" Or tabla = "peritosO" Then
                    ' Each data row is merged the same way as header row 5, so that every X sits
                    ' under its city label.
                    oWorkSheet.Range("H" & fila & ":J" & fila).Merge
                    oWorkSheet.Range("K" & fila & ":M" & fila).Merge
                    oWorkSheet.Range("N" & fila & ":P" & fila).Merge
                    If Not IsDBNull(fila5.Item("duero")) Then
                        If fila5.Item("duero") = "1" Then
                            oWorkSheet.Cells(fila, 8).Value = "X"
                        End If
                    End If
                    If Not IsDBNull(fila5.Item("burgos")) Then
                        If fila5.Item("burgos") = "1" Then
                            oWorkSheet.Cells(fila, 11).Value = "X"
                        End If
                    End If
                    If Not IsDBNull(fila5.Item("ebro")) Then
                        If fila5.Item("ebro") = "1" Then
                            oWorkSheet.Cells(fila, 14).Value = "X"
                        End If
                    End If
                End If
                fila += 1
            Next
            ' The space from the row after the last record down to row 301 is merged into one
            ' block across A:P. fila ends at 6 plus the number of records, so this is skipped when
            ' there are 296 or more records.
            If fila <= 301 Then oWorkSheet.Range("A" & fila & ":P301").Merge
            ' Making Excel visible hands the workbook to the user. The references are then dropped
            ' without closing anything, so Excel stays open.
            oExcelApp.Visible = True
            oWorkBook = Nothing
            oExcelApp = Nothing
            FormularioOrigen.Cursor = Cursors.Default
        Catch ex As Exception
            FormularioOrigen.Cursor = Cursors.Default
            ' If CreateObject itself failed, oExcelApp is still Nothing when it reaches
            ' CerrarExcel.
            CerrarExcel(oExcelApp)
            MsgBox("Error al crear excel " & ex.Message)
            ' The error is logged under a fixed incident code with the procedure name
            ' "generar_ListadoBolsa", which differs from this Sub's name.
            AlmacenarERROR("Incidencia-298", "Error al crear excel" & ex.Message, "generar_ListadoBolsa", False)
        End Try
    End Sub

End Module

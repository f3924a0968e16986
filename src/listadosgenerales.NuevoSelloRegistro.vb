' Draws a registry stamp into a one-page A4 PDF and opens it. The stamp holds a heading chosen by
' operation type and by the province in `G_ProvinciaColegio`, the entry or exit number, the date
' and an optional CSV code. `CartaDevolucion` runs a caller-supplied query on the shared
' connection `cn`. It splits the result rows into consecutive groups and copies each group into a
' table shaped like `_temp_generica`. Each finished group goes to `imprimir_CartaDevolucion`, and
' the folder in `G_Carpeta_EMAIL_Masivo` is opened afterwards.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Deployment.Application
Imports System.ComponentModel
Partial Module listadosgenerales
    Public Sub NuevoSellodeRegistro(ByVal tipooperacion As String, ByVal numeroregistro As String, ByVal fecha As String, ByVal codigoCSV As String)
        Dim lfichero As String
        ' Default corner in PDF points, measured from the bottom-left of the page. With the 140x45
        ' box on A4 (595x842), the box spans x 430–570 and y 785–830, near the top right. Granada
        ' moves it left to x 300 and Cordoba moves it down to y 765.
        Dim posx As Integer = 430
        Dim posy As Integer = 785
        Dim provicia As String = UCase(G_ProvinciaColegio)
        If provicia = "GRANADA" Then
            posx = 300
        ElseIf provicia = "CORDOBA" Then
            posy = 765
        End If

        lfichero = NuevoFicheroTemporal("pdf")

        Dim doc As Document
        Dim escritor As PdfWriter
        Dim fs As FileStream = Nothing

        Dim cb As PdfContentByte
        Dim bf As BaseFont
        Dim bf_Bold As BaseFont

        'aplicamos SELLO
        Try
            Dim nombrecolegio As String = ""
            Dim nombrecolegioCORTO As String = ""
            ' The bold heading depends on operation type, then on province. Most `Case Else`
            ' branches append the province global. A `tipooperacion` matching no case leaves the
            ' heading empty, so the first stamp line prints blank.
            Select Case tipooperacion
                Case "Entrada", "Salida"
                    Select Case UCase(G_ProvinciaColegio)
                        Case "ALAVA" : nombrecolegio = "C.O.A.A.T. ALAVA"
                        Case "HUESCA" : nombrecolegio = "C.O.A.A.T. HUESCA"
                        Case "BADAJOZ" : nombrecolegio = "C.O.A.A.T. BADAJOZ"
                        Case "BALEARES" : nombrecolegio = "C.O.A.A.T.E.E.E.F."
                        Case "CACERES" : nombrecolegio = "C.O.A.A.T. CÁCERES"
                        Case "CORDOBA", "ASTURIAS" : nombrecolegio = "C.O.A.A.T. " & G_ProvinciaColegio
                        Case Else : nombrecolegio = "C.O.A.A.T.I.E. " & G_ProvinciaColegio
                    End Select
                Case "Entrada Agencia"
                    Select Case UCase(G_ProvinciaColegio)
                        Case "ALAVA", "LA RIOJA" : nombrecolegio = "DORRATEC"
                        Case "ALBACETE" : nombrecolegio = "CALVETIX ALBACETE"
                        Case "ASTURIAS" : nombrecolegio = "ZENSANOR SEGUROS"
                        Case "HUESCA" : nombrecolegio = "U.T.A. HUESCA"
                        Case "BADAJOZ" : nombrecolegio = "OPCIÓN C - BADAJOZ"
                        Case "BALEARES" : nombrecolegio = "LORNEVO IBIZA, S.L."
                        Case "CACERES" : nombrecolegio = "SERV.ACT.MELSARIA"
                        Case "CORDOBA" : nombrecolegio = "C.O.A.A.T.C.O. " & G_ProvinciaColegio
                        Case Else : nombrecolegio = G_nickColegio2 & " " & G_ProvinciaColegio
                    End Select
                Case "Salida Agencia"
                    Select Case UCase(G_ProvinciaColegio)
                        Case "ALAVA", "LA RIOJA" : nombrecolegio = "DORRATEC"
                        Case "ALBACETE" : nombrecolegio = "CALVETIX ALBACETE"
                        Case "ASTURIAS" : nombrecolegio = "ZENSANOR SEGUROS"
                        Case "HUESCA" : nombrecolegio = "U.T.A. HUESCA"
                        Case "BADAJOZ" : nombrecolegio = "OPCIÓN C - BADAJOZ"
                        Case "BALEARES" : nombrecolegio = "LORNEVO IBIZA, S.L."
                        Case "CACERES" : nombrecolegio = "SERV.ACT.MELSARIA"
                        Case "CORDOBA" : nombrecolegio = "C.O.A.A.T.C.O " & G_ProvinciaColegio
                        Case Else : nombrecolegio = G_nickColegio2 & " " & G_ProvinciaColegio
                    End Select
                Case "Entrada Fundacion", "Salida Fundacion"
                    Select Case UCase(G_ProvinciaColegio)
                        Case "ASTURIAS" : nombrecolegio = "FUNDACIÓN PELNOLIO"
                        Case "TENERIFE" : nombrecolegio = "RALTEZO TENERIFE"
                        Case Else : nombrecolegio = "FUNDACIÓN " & G_ProvinciaColegio
                    End Select
            End Select
            ' The label is prefixed only when a code is given. An empty code stays empty, so the
            ' fourth stamp line is skipped further down.
            If codigoCSV <> "" Then
                codigoCSV = "CSV: " & codigoCSV
            Else
                codigoCSV = ""
            End If

            doc = New Document(PageSize.A4, 36, 36, 36, 36)
            fs = New FileStream(lfichero, FileMode.Create, FileAccess.Write, FileShare.None)
            escritor = PdfWriter.GetInstance(doc, fs)
            doc.Open()
            cb = escritor.DirectContent
            ' These are standard Helvetica fonts, not embedded. CP1252 encoding lets accented
            ' letters and "º" in the labels render.
            bf = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
            bf_Bold = BaseFont.CreateFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
            Dim caprv As String = UCase(G_ProvinciaColegio)
            ' For Badajoz only the outline is stroked in red. Other provinces get the box filled
            ' white, outlined in the current stroke colour.
            If caprv = "BADAJOZ" Then
                cb.SetRGBColorFill(240, 10, 10)
                cb.Rectangle(posx, posy, 140, 45) 'cuadradoRelleno
                cb.SetColorStroke(New BaseColor(250, 10, 10))
                cb.SetLineWidth(0.5)
                cb.Stroke()
            Else
                cb.Rectangle(posx, posy, 140, 45) 'cuadradoRelleno
                cb.SetColorFill(BaseColor.WHITE)
                cb.FillStroke()
            End If

            ' Fill is reset to black because both branches leave it red or white, which would
            ' otherwise colour the text.
            cb.SetRGBColorFill(0, 0, 0)
            cb.BeginText()
            cb.SetFontAndSize(bf_Bold, 10)
            ' Text baselines sit at posy+35, +25, +15 and +5, ten points apart to match the
            ' size-10 font, all inside the 45-point box. With the defaults they are 820, 810, 800
            ' and 790.
            cb.SetTextMatrix(posx + 10, posy + 35)
            cb.ShowText(nombrecolegio)
            cb.SetFontAndSize(bf, 10)
            ' Only these three values are labelled Entrada. Any other value, including one with no
            ' heading, prints as Salida.
            If tipooperacion = "Entrada" Or tipooperacion = "Entrada Agencia" Or tipooperacion = "Entrada Fundacion" Then
                cb.SetTextMatrix(posx + 10, posy + 25)
                cb.ShowText("Entrada Nº: " & numeroregistro)
                cb.SetFontAndSize(bf, 10)
            Else
                cb.SetTextMatrix(posx + 10, posy + 25)
                cb.ShowText("Salida Nº:     " & numeroregistro)
                cb.SetFontAndSize(bf, 10)
            End If
            cb.SetTextMatrix(posx + 10, posy + 15)
            cb.ShowText("Fecha:              " & fecha)
            cb.SetFontAndSize(bf, 10)
            If codigoCSV <> "" Then
                cb.SetTextMatrix(posx + 10, posy + 5)
                cb.ShowText(codigoCSV)
            End If

            cb.EndText()
            ' The writer is flushed and the document closed before `Process.Start`, so the viewer
            ' receives a finished file.
            escritor.Flush()
            doc.Close()
            escritor.Close()
            escritor = Nothing
            doc = Nothing
            cb = Nothing

            Process.Start(lfichero)

        Catch ex As Exception
            ' On failure the stream is closed so the partial file is not held open. The error is
            ' shown and no PDF is opened.
            If fs IsNot Nothing Then fs.Close()
            MsgBox("Incidencia " & ex.Message, MsgBoxStyle.Critical, "Registros")
        End Try

    End Sub
    Public Sub CartaDevolucion(ByVal vsql As String)
        Dim ListadoLINEA As String = G_Carpeta_EMAIL_Masivo
        Dim csvfile As String = ""
        Dim DatosOrigen As New DataTable
        Dim DatosDatas As New DataSet
        Dim Comando As SqlClient.SqlCommand
        Dim Adaptador As New SqlClient.SqlDataAdapter
        Dim Nreg As Integer = 0
        Dim NRO As String = ""
        Dim RProcedimiento As String = ""
        ' `EXISTENDATOS` records whether any row arrived. `SALTO` marks that a group keyed by
        ' `ROrigen` was printed on a key change.
        Dim EXISTENDATOS As Boolean = False
        Dim SALTO As Boolean = False
        Try
            ' The query must return `ROrigen`, `RCuentaSalida`, `RCliente`, `RClave`,
            ' `RConcepto1`, `RFechaCreacion` and `RImporte`. A missing column throws and ends in
            ' the logging catch.
            Comando = New SqlClient.SqlCommand(vsql, cn)
            DatosOrigen = New DataTable
            DatosOrigen.Load(Comando.ExecuteReader)
            DatosOrigen.TableName = "TablaOrigen"
            Dim MyDataSet As DataSet = New DataSet("MyDataSet")
            MyDataSet.Tables.Add(DatosOrigen)

            ' This loads `_temp_generica` into `TablaDestino`, giving the column layout used as
            ' the buffer for the current group.
            Adaptador = New SqlClient.SqlDataAdapter("select * from _temp_generica", cn)
            Adaptador.Fill(DatosDatas, "TablaDestino")
            Dim cb As New SqlClient.SqlCommandBuilder(Adaptador)
            Adaptador.InsertCommand = cb.GetInsertCommand()
            Dim fRow As DataRow
            ' This is a control-break walk: a group ends when the key differs from the previous
            ' row's. Rows therefore need to arrive ordered by key for equal keys to be grouped
            ' together.
            For Each fRow In MyDataSet.Tables("TablaOrigen").Rows
                If Not IsDBNull(fRow("ROrigen")) Then
                    ' Nonzero `ROrigen` rows use the key (`ROrigen`, `RCuentaSalida`), and `Nreg`
                    ' = 0 lets the first row seed it. Example: rows 5/A, 5/A, 7/A buffer the first
                    ' two. On the third row, the two are printed with procedure A, the buffer is
                    ' cleared and the key becomes 7/A.
                    If fRow("ROrigen") <> 0 Then
                        If Nreg = 0 Then
                            NRO = fRow("ROrigen")
                            RProcedimiento = fRow("RCuentaSalida")
                        End If
                        If (NRO = fRow("ROrigen") And RProcedimiento = fRow("RCuentaSalida")) Then
                            Nreg = 1
                        Else
                            csvfile = imprimir_CartaDevolucion(DatosDatas, ListadoLINEA, RProcedimiento)
                            DatosDatas.Tables("TablaDestino").Clear()
                            NRO = fRow("Rorigen")
                            RProcedimiento = fRow("RCuentaSalida")
                            SALTO = True
                        End If
                    Else
                        ' The first zero-`ROrigen` row after such a key change prints the pending
                        ' group. It also resets `Nreg`, so the next `RCliente` seeds a fresh key.
                        If SALTO Then
                            csvfile = imprimir_CartaDevolucion(DatosDatas, ListadoLINEA, RProcedimiento)
                            DatosDatas.Tables("TablaDestino").Clear()
                            SALTO = False
                            Nreg = 0
                        End If
                        ' Zero-`ROrigen` rows are grouped the same way by (`RCliente`,
                        ' `RCuentaSalida`). Rows with null `RCliente` join the current buffer
                        ' without any comparison.
                        If Not IsDBNull(fRow("RCliente")) Then
                            If Nreg = 0 Then
                                NRO = fRow("RCliente")
                                RProcedimiento = fRow("RCuentaSalida")
                            End If
                            If (NRO = fRow("RCliente") And RProcedimiento = fRow("RCuentaSalida")) Then
                                Nreg = 1
                            Else
                                csvfile = imprimir_CartaDevolucion(DatosDatas, ListadoLINEA, RProcedimiento)
                                DatosDatas.Tables("TablaDestino").Clear()
                                NRO = fRow("RCliente")
                                RProcedimiento = fRow("RCuentaSalida")
                            End If
                        End If
                    End If
                End If

                ' Every row is appended after the key check, so a row that triggered a print
                ' starts the new group. Null source columns leave the target column unset. Rows
                ' with null `ROrigen` skip the checks entirely and join the current buffer.
                Dim nRow As DataRow = DatosDatas.Tables("TablaDestino").Rows.Add
                If Not IsDBNull(fRow("RClave")) Then nRow("NumIntger1") = fRow("RClave")
                If Not IsDBNull(fRow("ROrigen")) Then nRow("NumIntger2") = fRow("ROrigen")
                If Not IsDBNull(fRow("RCliente")) Then nRow("NumIntger3") = fRow("RCliente")
                If Not IsDBNull(fRow("RConcepto1")) Then nRow("Texto2") = fRow("RConcepto1")
                If Not IsDBNull(fRow("RFechaCreacion")) Then nRow("Fecha1") = fRow("RFechaCreacion")
                If Not IsDBNull(fRow("RImporte")) Then nRow("Numerico1") = fRow("RImporte")
                If Not IsDBNull(fRow("RCuentaSalida")) Then nRow("Texto3") = fRow("RCuentaSalida")
                EXISTENDATOS = True
            Next
            DatosOrigen = Nothing
            Comando = Nothing
            ' The last group is printed after the loop, since inside it groups are printed only on
            ' a key change. This call also runs when the query returned no rows.
            csvfile = imprimir_CartaDevolucion(DatosDatas, ListadoLINEA, RProcedimiento)
            ' The output folder is opened only when at least one row was copied.
            If EXISTENDATOS Then
                Process.Start(ListadoLINEA)
            Else
                MsgBox("No hay reclamaciones pendientes", MsgBoxStyle.Information, "Reclamaciones")
            End If
        Catch ex As Exception
            ' Errors are logged through `AlmacenarERROR` instead of being shown. `Err.Description`
            ' carries the caught exception's message.
            AlmacenarERROR("Incidencia-XX", "incidencia: " & Err.Description, "imprimir_CartaDevolucion", False)
        End Try

    End Sub
End Module

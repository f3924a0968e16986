' Stamps a registry seal onto an existing PDF and opens the stamped copy. ImprimirSelloRegistro
' picks a heading from the operation type and the province in G_ProvinciaColegio, and looks up the
' record's CSV code. It then draws a box and text lines near the top-right corner of every page,
' through a PdfStamper that writes to the destination file.
' ImprimirSelloRegistro_old_borra_era_1_pagina follows the same steps but stamps only page 1, at a
' fixed position and with no page count. When anything throws, both hand their reader, stamper and
' output stream to CerrarSello, so these are declared before the Try block.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Math
Imports System.Data.SqlClient
Imports ClosedXML.Excel

Partial Module listadosgenerales

    ''' <summary>
    ''' Reads strFicheroOrigen, writes a stamped copy to strFicheroDestino, then opens that copy.
    ''' tipooperacion must be one of the six exact texts in the Select below. Any other value leaves
    ''' the heading and the query text at their initial values.
    ''' </summary>
    Public Sub ImprimirSelloRegistro(ByVal strFicheroOrigen As String, ByVal strFicheroDestino As String, ByVal tipooperacion As String, ByVal CodRegistro As String, ByVal FechaRegistro2 As String)

        Dim reader As PdfReader = Nothing
        Dim stamper As PdfStamper = Nothing
        Dim fsDestino As FileStream = Nothing
        Try
            ' CDate parses with the current culture, so an unparsable date throws here. That
            ' happens before any file is opened, so CerrarSello receives only Nothing values.
            Dim fecharegistro As Date = CDate(FechaRegistro2)
            ' Gives a two-digit day and month and a four-digit year, using the culture's date
            ' separator for the slashes.
            Dim FechaTexto As String = Format(fecharegistro, "dd/MM/yyyy")

            Dim pdfContent As PdfContentByte = Nothing
            Dim r As Rectangle = Nothing
            Dim numerototalpaginas As Integer = 0
            Dim lectorAux As PdfReader
            Dim stamperAux As PdfStamper
            Dim Font_Helvetica As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
            Dim Font_HelveticaNegrita As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
            Dim colegio As String = ""
            Dim sqlReg As String = ""

            ' Each operation type sets two things: the heading printed in bold on the seal, and
            ' the registry table searched for the record's CSV code. Entries and exits share the
            ' same heading rules within each group.
            Select Case tipooperacion
                Case "Entrada"

                    ' UCase makes the province match case-insensitive, but the printed heading
                    ' appends G_ProvinciaColegio as stored. Listed provinces get the short prefix,
                    ' Baleares gets a fixed prefix with no province, and every other province gets
                    ' the longer prefix.
                    Select Case UCase(G_ProvinciaColegio)
                        Case "BADAJOZ", "CACERES", "ALAVA", "CORDOBA", "ASTURIAS", "HUESCA" : colegio = "C.O.A.A.T. " & G_ProvinciaColegio
                        Case "BALEARES" : colegio = "C.O.A.A.T.E.E.E.F."

                        Case Else : colegio = "C.O.A.A.T.I.E. " & G_ProvinciaColegio
                    End Select

                    ' Doubling each single quote keeps a quote inside CodRegistro from ending the
                    ' SQL string literal early.
                    sqlReg = "Select ccodigoCSV from Registro_Entradas WHERE REnumeroEntrada= '" & Replace(CodRegistro, "'", "''") & "'"

                Case "Salida"

                    Select Case UCase(G_ProvinciaColegio)
                        Case "BADAJOZ", "CACERES", "ALAVA", "CORDOBA", "ASTURIAS", "HUESCA" : colegio = "C.O.A.A.T. " & G_ProvinciaColegio
                        Case "BALEARES" : colegio = "C.O.A.A.T.E.E.E.F."
                        Case Else : colegio = "C.O.A.A.T.I.E. " & G_ProvinciaColegio
                    End Select
                    sqlReg = "Select ccodigoCSV from Registro_Salidas WHERE RSNumeroSalida= '" & Replace(CodRegistro, "'", "''") & "'"


                Case "Entrada Agencia"

                    ' Agency seals use a fixed name for each listed province. Any other province
                    ' prints G_nickColegio2 followed by the province.
                    Select Case UCase(G_ProvinciaColegio)
                        Case "ALBACETE" : colegio = "CALVETIX ALBACETE"
                        Case "ASTURIAS" : colegio = "ZENSANOR SEGUROS"
                        Case "HUESCA" : colegio = "U.T.A. HUESCA"
                        Case "BADAJOZ" : colegio = "OPCIÓN C - BADAJOZ"
                        Case "BALEARES" : colegio = "LORNEVO IBIZA, S.L."
                        Case "CACERES" : colegio = "SERV.ACT.MELSARIA"
                        Case "ALAVA", "LA RIOJA" : colegio = "DORRATEC"
                        Case "CORDOBA" : colegio = "PRIRIVIK CORDOBA"

                        Case Else : colegio = G_nickColegio2 & " " & G_ProvinciaColegio
                    End Select
                    sqlReg = "Select ccodigoCSV from Registro_Entradas_Agencia WHERE REnumeroEntrada= '" & Replace(CodRegistro, "'", "''") & "'"

                Case "Salida Agencia"

                    Select Case UCase(G_ProvinciaColegio)
                        Case "ALBACETE" : colegio = "CALVETIX ALBACETE"
                        Case "ASTURIAS" : colegio = "ZENSANOR SEGUROS"
                        Case "HUESCA" : colegio = "U.T.A. HUESCA"
                        Case "BADAJOZ" : colegio = "OPCIÓN C - BADAJOZ"
                        Case "BALEARES" : colegio = "LORNEVO IBIZA, S.L."
                        Case "CACERES" : colegio = "SERV.ACT.MELSARIA"
                        Case "ALAVA", "LA RIOJA" : colegio = "DORRATEC"
                        Case "CORDOBA" : colegio = "PRIRIVIK CORDOBA"

                        Case Else : colegio = G_nickColegio2 & " " & G_ProvinciaColegio
                    End Select
                    sqlReg = "Select ccodigoCSV from Registro_Salidas_Agencia WHERE RSNumeroSalida= '" & Replace(CodRegistro, "'", "''") & "'"

                Case "Entrada Fundacion"

                    ' Foundation seals have fixed names only for Asturias and Tenerife. Other
                    ' provinces print the word FUNDACIÓN followed by the province.
                    Select Case UCase(G_ProvinciaColegio)
                        Case "ASTURIAS" : colegio = "FUNDACIÓN PELNOLIO"
                        Case "TENERIFE" : colegio = "RALTEZO TENERIFE"
                        Case Else : colegio = "FUNDACIÓN " & G_ProvinciaColegio
                    End Select
                    sqlReg = "Select ccodigoCSV from Registro_Entradas_Fundacion WHERE RNumero= '" & Replace(CodRegistro, "'", "''") & "'"

                Case "Salida Fundacion"
                    Select Case UCase(G_ProvinciaColegio)
                        Case "ASTURIAS" : colegio = "FUNDACIÓN PELNOLIO"
                        Case "TENERIFE" : colegio = "RALTEZO TENERIFE"
                        Case Else : colegio = "FUNDACIÓN " & G_ProvinciaColegio
                    End Select
                    sqlReg = "Select ccodigoCSV from Registro_Salidas_Fundacion WHERE RNumero= '" & Replace(CodRegistro, "'", "''") & "'"

            End Select

            ' The result is compared with the text NULL, not with Nothing. A record with no CSV
            ' code must therefore come back as that text for the CSV line to be left out.
            Dim codVerificacion As String = LanzarSQL_String(sqlReg, "cn")
            Dim LargoTextoSuplemento As Integer = 0
            If codVerificacion <> "NULL" Then
                ' The extra line needs 10 more points, so the box grows downward by 10 and the
                ' page line moves down by 10.
                LargoTextoSuplemento = 10

                codVerificacion = "CSV: " & codVerificacion

            Else
                codVerificacion = ""

            End If

            reader = New PdfReader(strFicheroOrigen)

            ' get the page size
            r = reader.GetPageSizeWithRotation(1)

            ' crear el stamper: Stamp the document
            fsDestino = New FileStream(strFicheroDestino, FileMode.Create)
            ' The stamper reads pages from reader and writes the new file to fsDestino. This is
            ' why the reader must stay open until the stamper is closed.
            stamper = New PdfStamper(reader, fsDestino)
            numerototalpaginas = reader.NumberOfPages
            ' Holds the fixed tail of the page line. For a 3-page file, page 2 prints "Página: 2
            ' de 3".
            Dim textopaginas As String = " de " & numerototalpaginas

            Dim posX As Integer = 430
            Dim posY As Integer = 785
            Dim LargoSuplemento As Integer = 0

            ' Córdoba's seal sits 30 points lower on every page. LargoSuplemento carries that
            ' offset into the position worked out inside the loop.
            Select Case UCase(G_ProvinciaColegio)
                Case "CORDOBA"
                    posY = 755
                    LargoSuplemento = 30
            End Select

            Dim LargoRect As Integer = 50
            ' The box is 140 wide and 50 tall, growing to 60 with a CSV line. On a 595-wide page
            ' with posX 430, it ends at 570, 25 points from the right edge.
            Dim anchoRect As Integer = 140

            ' trabajamos sobre la capa sobre la que se va a sobreimprimir
            For x As Integer = 1 To numerototalpaginas


                ' IMPRIMIR RECUADRO SELLO EN PDF
                Dim alto As Integer = Round(reader.GetPageSizeWithRotation(x).Height)
                Dim ancho As Integer = Round(reader.GetPageSizeWithRotation(x).Width)

                ' The position is worked out again for every page, so the starting values above
                ' are overwritten. Example: an A4 portrait page of 595 by 842 gives posX 430 and
                ' posY 785, the box's lower-left corner. Córdoba's extra 30 moves it down to 755.
                ' The sizes include the page rotation, so a landscape page uses the same formula.
                posY = alto - 57 - LargoSuplemento
                posX = ancho - 165

                ' The over content lies above the page's existing drawing, so the seal covers
                ' whatever is printed in that corner.
                pdfContent = stamper.GetOverContent(x)


                Select Case UCase(G_ProvinciaColegio)
                    Case "BADAJOZ"
                        ' The fill colour stays in effect for the text drawn later in this page's
                        ' content. As a result, Badajoz's seal text comes out red as well as its
                        ' red outline.
                        pdfContent.SetRGBColorFill(240, 10, 10)
                        ' The lower-left corner is moved down by LargoTextoSuplemento and the
                        ' height is grown by the same amount, so the top edge always stays at posY
                        ' + 50.
                        pdfContent.Rectangle(posX, posY - LargoTextoSuplemento, anchoRect, LargoRect + LargoTextoSuplemento)
                        pdfContent.SetColorStroke(New BaseColor(250, 10, 10))
                        pdfContent.SetLineWidth(0.5)
                        pdfContent.Stroke()
                    Case Else
                        pdfContent.Rectangle(posX, posY - LargoTextoSuplemento, anchoRect, LargoRect + LargoTextoSuplemento)
                        pdfContent.SetLineWidth(0.5)
                        pdfContent.Stroke()

                End Select


                ' Text baselines step down in 10-point rows from posY + 35: heading, number, date,
                ' then the CSV line at posY + 5 if present. The page line goes last, at posY + 5,
                ' or at posY − 5 when a CSV line takes that row.
                pdfContent.BeginText()
                pdfContent.SetFontAndSize(Font_HelveticaNegrita, 10)
                pdfContent.SetTextMatrix(posX + 10, posY + 35)
                pdfContent.ShowText(colegio)


                pdfContent.SetFontAndSize(Font_Helvetica, 10)
                ' The three Entrada types print an entry label, and every other type prints an
                ' exit label. The extra spaces in the exit label line up the number column.
                If tipooperacion = "Entrada" Or tipooperacion = "Entrada Agencia" Or tipooperacion = "Entrada Fundacion" Then
                    pdfContent.SetTextMatrix(posX + 10, posY + 25)
                    pdfContent.ShowText("Entrada Nº: " & CodRegistro)
                    pdfContent.SetFontAndSize(Font_Helvetica, 10)
                Else
                    pdfContent.SetTextMatrix(posX + 10, posY + 25)
                    pdfContent.ShowText("Salida Nº:     " & CodRegistro)
                    pdfContent.SetFontAndSize(Font_Helvetica, 10)
                End If
                pdfContent.SetTextMatrix(posX + 10, posY + 15)
                pdfContent.ShowText("         Fecha:  " & FechaTexto)
                pdfContent.SetFontAndSize(Font_Helvetica, 10)

                If codVerificacion <> "" Then
                    pdfContent.SetTextMatrix(posX + 10, posY + 5)
                    pdfContent.ShowText(codVerificacion)
                    pdfContent.SetFontAndSize(Font_Helvetica, 10)
                End If
                ' With no CSV code, LargoTextoSuplemento is 0, so the page line takes the row the
                ' CSV line would have used.
                pdfContent.SetTextMatrix(posX + 10, posY + 5 - LargoTextoSuplemento)

                pdfContent.ShowText("         Página: " & x.ToString & textopaginas)
                pdfContent.EndText()


            Next


            ' The stamper has to be closed before the reader, because closing it is what writes
            ' the remaining content from the reader into the destination file.
            stamper.Close()
            reader.Close()
            stamperAux = Nothing
            lectorAux = Nothing
            ' Clearing stamper means that if Process.Start fails, CerrarSello will not try to
            ' close the finished stamper a second time.
            stamper = Nothing
            ' Opens the stamped file through the shell with whichever program handles that file
            ' type.
            Process.Start(strFicheroDestino)

        Catch ex As Exception
            ' Releases whatever was opened, passes the message to AlmacenarERROR, and tells the
            ' user. No exception leaves this method.
            CerrarSello(reader, stamper, fsDestino)
            AlmacenarERROR("Incidencia-xx", ex.Message, "Registros", False)
            MsgBox("Incidencia " & ex.Message, vbOKOnly + vbCritical, "Registros")
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same inputs and lookup as ImprimirSelloRegistro. It stamps page 1 only, with a
    ''' smaller, wider box and no page line. Its province lists for the headings are shorter, so
    ''' Asturias, Huesca and Baleares get the longer prefix here.
    ''' </summary>
    Public Sub ImprimirSelloRegistro_old_borra_era_1_pagina(ByVal strFicheroOrigen As String, ByVal strFicheroDestino As String, ByVal tipooperacion As String, ByVal CodRegistro As String, ByVal FechaRegistro2 As String)

        Dim reader As PdfReader = Nothing
        Dim stamper As PdfStamper = Nothing
        Dim fsDestino As FileStream = Nothing
        Try
            Dim fecharegistro As Date = CDate(FechaRegistro2)
            Dim FechaTexto As String = Format(fecharegistro, "dd/MM/yyyy")

            Dim pdfContent As PdfContentByte = Nothing
            Dim lectorAux As PdfReader
            Dim stamperAux As PdfStamper

            ' The position is fixed rather than taken from the page size. Córdoba moves the seal
            ' 30 points lower.
            Dim posX As Integer = 430
            Dim posY As Integer = 795

            Select Case UCase(G_ProvinciaColegio)
                Case "CORDOBA"
                    posY = 765
            End Select

            Dim LargoRect As Integer = 35
            ' The box runs 160 wide and 35 tall from (430, 795), reaching x 590 and y 830. With a
            ' CSV line, the bottom drops to 785.
            Dim anchoRect As Integer = 160

            Dim Font_Helvetica As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
            Dim Font_HelveticaNegrita As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

            Dim colegio As String = ""
            Dim sqlReg As String = ""
            Select Case tipooperacion
                Case "Entrada"

                    Select Case UCase(G_ProvinciaColegio)
                        Case "BADAJOZ", "CACERES", "ALAVA", "CORDOBA" : colegio = "C.O.A.A.T. " & G_ProvinciaColegio
                        Case Else : colegio = "C.O.A.A.T.I.E. " & G_ProvinciaColegio
                    End Select

                    sqlReg = "Select ccodigoCSV from Registro_Entradas WHERE REnumeroEntrada= '" & Replace(CodRegistro, "'", "''") & "'"

                Case "Salida"

                    Select Case UCase(G_ProvinciaColegio)
                        Case "BADAJOZ", "CACERES", "ALAVA", "CORDOBA" : colegio = "C.O.A.A.T. " & G_ProvinciaColegio
                        Case Else : colegio = "C.O.A.A.T.I.E. " & G_ProvinciaColegio
                    End Select
                    sqlReg = "Select ccodigoCSV from Registro_Salidas WHERE RSNumeroSalida= '" & Replace(CodRegistro, "'", "''") & "'"


                Case "Entrada Agencia"

                    Select Case UCase(G_ProvinciaColegio)
                        Case "ALBACETE" : colegio = "CALVETIX ALBACETE"
                        Case "HUESCA" : colegio = "U.T.A. HUESCA"
                        Case "BADAJOZ" : colegio = "OPCIÓN C - BADAJOZ"
                        Case "CACERES" : colegio = "SERV.ACT.MELSARIA"
                        Case "ALAVA", "LA RIOJA" : colegio = "DORRATEC"
                        Case "CORDOBA" : colegio = "PRIRIVIK CORDOBA"
                        Case "BALEARES" : colegio = "LORNEVO IBIZA, S.L."

                        Case Else : colegio = G_nickColegio2 & " " & G_ProvinciaColegio
                    End Select
                    sqlReg = "Select ccodigoCSV from Registro_Entradas_Agencia WHERE REnumeroEntrada= '" & Replace(CodRegistro, "'", "''") & "'"

                Case "Salida Agencia"

                    Select Case UCase(G_ProvinciaColegio)
                        Case "ALBACETE" : colegio = "CALVETIX ALBACETE"
                        Case "HUESCA" : colegio = "U.T.A. HUESCA"
                        Case "BADAJOZ" : colegio = "OPCIÓN C - BADAJOZ"
                        Case "CACERES" : colegio = "SERV.ACT.MELSARIA"
                        Case "ALAVA", "LA RIOJA" : colegio = "DORRATEC"
                        Case "CORDOBA" : colegio = "PRIRIVIK CORDOBA"
                        Case "BALEARES" : colegio = "LORNEVO IBIZA, S.L."

                        Case Else : colegio = G_nickColegio2 & " " & G_ProvinciaColegio
                    End Select
                    sqlReg = "Select ccodigoCSV from Registro_Salidas_Agencia WHERE RSNumeroSalida= '" & Replace(CodRegistro, "'", "''") & "'"

                Case "Entrada Fundacion"

                    Select Case UCase(G_ProvinciaColegio)
                        Case "ASTURIAS" : colegio = "FUNDACIÓN PELNOLIO"
                        Case "TENERIFE" : colegio = "RALTEZO TENERIFE"

                        Case Else : colegio = "FUNDACIÓN " & G_ProvinciaColegio
                    End Select
                    sqlReg = "Select ccodigoCSV from Registro_Entradas_Fundacion WHERE RNumero= '" & Replace(CodRegistro, "'", "''") & "'"

                Case "Salida Fundacion"
                    Select Case UCase(G_ProvinciaColegio)
                        Case "ASTURIAS" : colegio = "FUNDACIÓN PELNOLIO"
                        Case "TENERIFE" : colegio = "RALTEZO TENERIFE"

                        Case Else : colegio = "FUNDACIÓN " & G_ProvinciaColegio
                    End Select
                    sqlReg = "Select ccodigoCSV from Registro_Salidas_Fundacion WHERE RNumero= '" & Replace(CodRegistro, "'", "''") & "'"

            End Select

            Dim codVerificacion As String = LanzarSQL_String(sqlReg, "cn")
            Dim LargoTextoSuplemento As Integer = 0
            If codVerificacion <> "NULL" Then
                LargoTextoSuplemento = 10

                codVerificacion = "CSV: " & codVerificacion

            Else
                codVerificacion = ""

            End If

            reader = New PdfReader(strFicheroOrigen)

            ' crear el stamper: Stamp the document
            fsDestino = New FileStream(strFicheroDestino, FileMode.Create)
            ' Only page 1 gets the seal. Every other page is copied into the destination
            ' unchanged.
            stamper = New PdfStamper(reader, fsDestino)

            ' trabajamos sobre la capa sobre la que se va a sobreimprimir
            pdfContent = stamper.GetOverContent(1)

            ' As in the multi-page method, the Badajoz fill colour also turns the seal text red.
            Select Case UCase(G_ProvinciaColegio)
                Case "BADAJOZ"
                    pdfContent.SetRGBColorFill(240, 10, 10)
                    pdfContent.Rectangle(posX, posY - LargoTextoSuplemento, anchoRect, LargoRect + LargoTextoSuplemento)
                    pdfContent.SetColorStroke(New BaseColor(250, 10, 10))
                    pdfContent.SetLineWidth(0.5)
                    pdfContent.Stroke()
                Case Else
                    pdfContent.Rectangle(posX, posY - LargoTextoSuplemento, anchoRect, LargoRect + LargoTextoSuplemento)
                    pdfContent.SetLineWidth(0.5)
                    pdfContent.Stroke()

            End Select


            pdfContent.BeginText()
            pdfContent.SetFontAndSize(Font_HelveticaNegrita, 10)
            ' Baselines run at posY + 25, + 15 and + 5. The CSV line goes at posY − 5, inside the
            ' 10 points the box gained downward.
            pdfContent.SetTextMatrix(posX + 10, posY + 25)
            pdfContent.ShowText(colegio)

            pdfContent.SetFontAndSize(Font_Helvetica, 10)
            If tipooperacion = "Entrada" Or tipooperacion = "Entrada Agencia" Or tipooperacion = "Entrada Fundacion" Then
                pdfContent.SetTextMatrix(posX + 10, posY + 15)
                pdfContent.ShowText("Entrada Nº: " & CodRegistro)
                pdfContent.SetFontAndSize(Font_Helvetica, 10)
            Else
                pdfContent.SetTextMatrix(posX + 10, posY + 15)
                pdfContent.ShowText("Salida Nº:     " & CodRegistro)
                pdfContent.SetFontAndSize(Font_Helvetica, 10)
            End If
            pdfContent.SetTextMatrix(posX + 10, posY + 5)
            pdfContent.ShowText("Fecha:              " & FechaTexto)
            pdfContent.SetFontAndSize(Font_Helvetica, 10)
            If codVerificacion <> "" Then
                pdfContent.SetTextMatrix(posX + 10, posY - 5)
                pdfContent.ShowText(codVerificacion)
            End If
            pdfContent.EndText()

            ' The close order and the clearing of stamper serve the same purpose as in
            ' ImprimirSelloRegistro.
            stamper.Close()
            reader.Close()
            stamperAux = Nothing
            lectorAux = Nothing
            stamper = Nothing
            Process.Start(strFicheroDestino)

        Catch ex As Exception
            ' This method shows the message but does not log it.
            CerrarSello(reader, stamper, fsDestino)
            MsgBox("Incidencia " & ex.Message, vbOKOnly + vbCritical, "Registros")

        End Try

    End Sub

    ''' <summary>
    ''' Releases a stamped PDF whose building failed: the stamper, its output stream and the reader,
    ''' any of which may be Nothing.
    ''' </summary>
    Public Sub CerrarSello(ByVal reader As PdfReader, ByVal stamper As PdfStamper, ByVal fsDestino As FileStream)
        ' Closing a stamper whose building failed can throw. That error is swallowed so the stream
        ' and the reader are still released.
        If stamper IsNot Nothing Then
            Try
                stamper.Close()
            Catch
            End Try
        End If
        ' Disposing the stream releases the destination file handle, even when closing the stamper
        ' failed before it could close the stream.
        If fsDestino IsNot Nothing Then fsDestino.Dispose()
        ' The reader is released last, after nothing else still reads from it.
        If reader IsNot Nothing Then reader.Close()
    End Sub


End Module

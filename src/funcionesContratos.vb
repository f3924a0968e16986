' Helpers for contract records. They convert contract state codes to text and back, and collapse
' them to a smaller set of digital states. They compute the next "C-year/number" expediente code
' from the highest one in Contratos, fill WinForms lists and grids from SQL queries, and build
' iTextSharp fonts for PDF output. The database helpers use the module-level connections cn or
' cnExtranet, which must already be open. Most of them catch exceptions and pass them to
' AlmacenarERROR instead of throwing, so a failed call returns the function's default value.
Imports System.Web.HttpUtility

Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports iTextSharp.text.xml

Imports Newtonsoft.Json

Imports System.Data.SqlClient


Partial Module funcionesContratos


    ''' <summary>
    ''' Built once when the module is first used, from the Arial file under G_PathReportsNET, with
    ''' the CP1252 encoding and the font embedded in the PDF. If the file is missing, the module's
    ''' first use fails.
    ''' </summary>
    Dim fuente_arial As BaseFont = BaseFont.createFont(G_PathReportsNET & "fuentes/arial.ttf", BaseFont.CP1252, BaseFont.EMBEDDED)

    Dim ColorNegro As BaseColor = iTextSharp.text.BaseColor.BLACK
    ''' <summary>
    ''' The 8, 10 and 12 point fonts are italic; only the 15b and 12b fonts are bold.
    ''' </summary>
    Dim Arial_8 As New Font(fuente_arial, 8, iTextSharp.text.Font.ITALIC, ColorNegro)
    Dim Arial_10 As New Font(fuente_arial, 10, iTextSharp.text.Font.ITALIC, ColorNegro)
    Dim Arial_12 As New Font(fuente_arial, 12, iTextSharp.text.Font.ITALIC, ColorNegro)
    Dim Arial_15b As New Font(fuente_arial, 15, iTextSharp.text.Font.BOLD, ColorNegro)
    Dim Arial_12b As New Font(fuente_arial, 12, iTextSharp.text.Font.BOLD, ColorNegro)

    ''' <summary>
    ''' Returns only a select list, with spaces at both ends so it can be joined into a query. The
    ''' caller's FROM clause must provide colegiados, propietarios and CONTRATOS, and the aliases
    ''' Colg, Prop, MIfechaanexo and DAP are the names callers read back.
    ''' </summary>
    Public Function fCAMPOS_BUSQUEDA_CONTRATOS() As String
        fCAMPOS_BUSQUEDA_CONTRATOS = " colegiados.nombre as Colg, ccolegiadooficial, propietarios.nombre as Prop, " &
            "ccodigoobra, Ncontrato, CodExpediente, codvisado, FECHACONTRATO, CNcontratoExportacion,CNcontratoExportacion2, " &
            "Norma,  Presupuesto, clasetrabajo, Emplazamiento, Contratos.Municipio, cchkurgente, cestadodigital,  " &
            "TipoIntervencionprofesional, TipoObra,usuario,CONTRATOS.fechamodificacion as MIfechaanexo, fechavisado,ayuntamiento,fechafin, contratos.CGMUSAAT as DAP ,cchkREDAP,CCTP,intercolegial,c_gestioncobro "
    End Function

    ''' <summary>
    ''' Lists the 17 state texts for codes 0 to 16; LIE and LOE are not offered. The order differs
    ''' from the code order, so the selected index is not the state code; convert the text with
    ''' F_EstadoContrato_2.
    ''' </summary>
    Public Sub LlenarCombo_de_EstadoColegial(cbo As ComboBox)
        cbo.Items.Clear()

        cbo.Items.Add("ALTA")
        cbo.Items.Add("ANEXOS")
        cbo.Items.Add("ANULADO")
        cbo.Items.Add("CORREGIDO")
        cbo.Items.Add("DENEGADO")
        cbo.Items.Add("FINALIZADO")
        cbo.Items.Add("PARALIZADO")
        cbo.Items.Add("RECEPCIONADO")
        cbo.Items.Add("REGISTRADO")
        cbo.Items.Add("REQUERIDO")
        cbo.Items.Add("RENUNCIADO")
        cbo.Items.Add("RETENIDO")
        cbo.Items.Add("REVISADO")
        cbo.Items.Add("SUSPENDIDO")
        cbo.Items.Add("VISADO")
        cbo.Items.Add("VISADOR-Pend")
        cbo.Items.Add("VISADOR-Ok")

    End Sub

    ''' <summary>
    ''' Maps a stored state code to its text. Any code outside 0 to 18 returns "Indeterminado".
    ''' </summary>
    Public Function F_EstadoContrato_1(estado_Numerico As Integer) As String
        F_EstadoContrato_1 = "Indeterminado"

        Select Case estado_Numerico
            Case 0
                F_EstadoContrato_1 = "ALTA"
            Case 1
                F_EstadoContrato_1 = "RECEPCIONADO"
            Case 2
                F_EstadoContrato_1 = "REGISTRADO"
            Case 3
                F_EstadoContrato_1 = "RETENIDO"
            Case 4
                F_EstadoContrato_1 = "REQUERIDO"
            Case 5
                F_EstadoContrato_1 = "VISADO"

            Case 6
                F_EstadoContrato_1 = "ANULADO"
            Case 7
                F_EstadoContrato_1 = "RENUNCIADO"
            Case 8
                F_EstadoContrato_1 = "DENEGADO"
            Case 9
                F_EstadoContrato_1 = "SUSPENDIDO"
            Case 10
                F_EstadoContrato_1 = "ANEXOS"
            Case 11
                F_EstadoContrato_1 = "CORREGIDO"
            Case 12
                F_EstadoContrato_1 = "REVISADO"
            Case 13
                F_EstadoContrato_1 = "VISADOR-Pend"
            Case 14
                F_EstadoContrato_1 = "VISADOR-Ok"
            Case 15
                F_EstadoContrato_1 = "FINALIZADO"
            Case 16
                F_EstadoContrato_1 = "PARALIZADO"

            Case 17
                F_EstadoContrato_1 = "LIE - LIBRO INCIDENCIAS"
            Case 18
                F_EstadoContrato_1 = "LOE - LIBRO ORDENES"

        End Select

    End Function
    ''' <summary>
    ''' The inverse of F_EstadoContrato_1. Any text not listed returns 0, which cannot be told apart
    ''' from "ALTA".
    ''' </summary>
    Public Function F_EstadoContrato_2(estado_Texto As String) As Integer
        F_EstadoContrato_2 = 0

        Select Case estado_Texto
            Case "ALTA"
                F_EstadoContrato_2 = 0
            Case "RECEPCIONADO"
                F_EstadoContrato_2 = 1
            Case "REGISTRADO"
                F_EstadoContrato_2 = 2
            Case "RETENIDO"
                F_EstadoContrato_2 = 3
            Case "REQUERIDO"
                F_EstadoContrato_2 = 4
            Case "VISADO"
                F_EstadoContrato_2 = 5

            Case "ANULADO"
                F_EstadoContrato_2 = 6
            Case "RENUNCIADO"
                F_EstadoContrato_2 = 7
            Case "DENEGADO"
                F_EstadoContrato_2 = 8
            Case "SUSPENDIDO"
                F_EstadoContrato_2 = 9

            Case "ANEXOS"
                F_EstadoContrato_2 = 10
            Case "CORREGIDO"
                F_EstadoContrato_2 = 11
            Case "REVISADO"
                F_EstadoContrato_2 = 12
            Case "VISADOR-Pend"
                F_EstadoContrato_2 = 13
            Case "VISADOR-Ok"
                F_EstadoContrato_2 = 14
            Case "FINALIZADO"
                F_EstadoContrato_2 = 15
            Case "PARALIZADO"
                F_EstadoContrato_2 = 16

            Case "LIE - LIBRO INCIDENCIAS"
                F_EstadoContrato_2 = 17
            Case "LOE - LIBRO ORDENES"
                F_EstadoContrato_2 = 18

        End Select

    End Function

    ''' <summary>
    ''' Collapses desktop states into the digital set 0, 1, 4, 5, 6 and 8. For example, 15
    ''' (FINALIZADO) gives 5 and 7 (RENUNCIADO) gives 6. Any value not listed, including 17 and 18,
    ''' gives 0.
    ''' </summary>
    Public Function F_EstadoCloud_EquivalenciaDigital(estadoDesktop) As Integer
        F_EstadoCloud_EquivalenciaDigital = 0
        Select Case estadoDesktop
            Case 0, 1, 5, 4, 8, 6
                F_EstadoCloud_EquivalenciaDigital = estadoDesktop

            Case 2, 10, 11, 15
                F_EstadoCloud_EquivalenciaDigital = 5
            Case 3, 13, 14, 12, 16
                F_EstadoCloud_EquivalenciaDigital = 1

            Case 7, 9
                F_EstadoCloud_EquivalenciaDigital = 6

        End Select

    End Function

    ''' <summary>
    ''' Looks up the contract number whose codvisado equals the given code, using the cnExtranet
    ''' connection. An empty code or no match returns 0; if several rows match, the last one read
    ''' wins.
    ''' </summary>
    Public Function fNcontratoDigital(codExpediente As String) As Int64
        Dim sql As String
        Dim cm As New SqlCommand(sql, cn)
        Dim miTABLA As New DataTable

        fNcontratoDigital = 0

        Try
            If codExpediente <> "" Then
                sql = "SELECT ncontrato FROM CONTRATOS WHERE codvisado=@codvisado"
                cm = New SqlCommand(sql, cnExtranet)
                cm.Parameters.AddWithValue("@codvisado", codExpediente)

                miTABLA.Load(cm.ExecuteReader())

                For Each fila As DataRow In miTABLA.Rows
                    fNcontratoDigital = fila.Item("ncontrato")
                Next

            End If

            miTABLA = Nothing
            cm = Nothing

        Catch ex As Exception
            AlmacenarERROR("Incidencia-429", Err.Description, "CalculoNuevoCodExpediente", False)
        End Try

    End Function
    ''' <summary>
    ''' Builds the next expediente code from the highest CodExpediente. The column is text, so max
    ''' compares strings; this gives the newest code only because every code has the fixed
    ''' "C-YYYY/NNNNN" layout. On an exception the error is logged and the function returns Nothing.
    ''' </summary>
    Public Function CalculoNuevoCodExpediente()
        Dim ConsultaMaxcodEXP As String
        Dim cm As SqlCommand
        Dim miTABLA As DataTable

        Dim CodExpediente As String
        Dim año, año_Actual As String
        Dim numero_String As String

        Dim numero_Int32 As Integer

        Try
            ConsultaMaxcodEXP = "SELECT max(CodExpediente) FROM Contratos"


            cm = New SqlCommand(ConsultaMaxcodEXP, cn)
            miTABLA = New DataTable
            miTABLA.TableName = "Tabla"
            miTABLA.Load(cm.ExecuteReader())
            CalculoNuevoCodExpediente = ""

            'Calculamos el año, si es un año distinto al actual comenzamos secuencia en 1

            For Each fila As DataRow In miTABLA.Rows
                ' A table with no contracts still yields one row, whose max is NULL. Skipping it
                ' leaves the result empty, so the fallback below applies.
                If IsDBNull(fila.Item(0)) Then Continue For
                CodExpediente = fila.Item(0)

                ' Characters 3 to 6 are the year and characters 8 to 12 are the number. For
                ' example, "C-YYYY/00041" gives 41, which becomes "00042" after PonerrellenocadIzq
                ' with width 5 and fill 0.
                año = Mid(CodExpediente, 3, 4)

                numero_Int32 = Mid(CodExpediente, 8, 5)
                numero_String = (numero_Int32 + 1)
                numero_String = PonerrellenocadIzq(numero_String, 5, 0)

                año_Actual = Year(G_FechaServidor_S)

                ' Both values are strings, so the text of the stored year must exactly equal the
                ' current year. Otherwise the sequence restarts at 00001 for the server's current
                ' year.
                If año = año_Actual Then
                    CalculoNuevoCodExpediente = "C-" & año & "/" & numero_String
                Else
                    CalculoNuevoCodExpediente = "C-" & Year(G_FechaServidor_S) & "/00001"
                End If

            Next


            miTABLA = Nothing
            cm = Nothing

            ' Covers an empty Contratos table and any row skipped above.
            If CalculoNuevoCodExpediente Is Nothing OrElse CalculoNuevoCodExpediente = "" Then
                CalculoNuevoCodExpediente = "C-" & Year(G_FechaServidor_S) & "/00001"
            End If


        Catch ex As Exception
            AlmacenarERROR("Incidencia-223", Err.Description, "CalculoNuevoCodExpediente", False)
        End Try

    End Function


    ''' <summary>
    ''' Increments the number part of the given code but keeps that code's year, so unlike
    ''' CalculoNuevoCodExpediente it never restarts the sequence. There is no Try here: a number
    ''' part that isn't numeric raises a conversion exception to the caller.
    ''' </summary>
    Public Function CalculoCodExpedienteSiguiente(codExp As String)
        Dim año, año_Actual As String
        Dim numero_String As String

        Dim numero_Int32 As Integer


        año = Mid(codExp, 3, 4)

        numero_Int32 = Mid(codExp, 8, 5)
        numero_String = (numero_Int32 + 1)
        numero_String = PonerrellenocadIzq(numero_String, 5, 0)
        año_Actual = Year(G_FechaServidor_S)

        CalculoCodExpedienteSiguiente = "C-" & año & "/" & numero_String

    End Function

    ''' <summary>
    ''' The query must return the columns NombreCampoRetocado and NombreCampoReal. The grid must
    ''' already have three columns in the order checkbox, text, text, because each row is built by
    ''' hand in that order.
    ''' </summary>
    Public Sub CargarGridCkeck(query As String, miGRID As DataGridView)
        Dim miTABLA As New DataTable
        Dim cm As SqlClient.SqlCommand
        Dim celdaCHECKbox As DataGridViewCell
        Dim contador As Integer

        Try
            cm = New SqlClient.SqlCommand(query, cn)
            miTABLA.Load(cm.ExecuteReader())

            contador = 0
            ' Existing rows are removed first, so each call replaces the grid's contents, and
            ' every checkbox starts unset.
            miGRID.Rows.Clear()

            Dim miFILA As DataGridViewRow
            Dim textBOX As DataGridViewCell

            For Each fila As DataRow In miTABLA.Rows
                miFILA = New DataGridViewRow()

                celdaCHECKbox = New DataGridViewCheckBoxCell()
                miFILA.Cells.Add(celdaCHECKbox)

                textBOX = New DataGridViewTextBoxCell()
                textBOX.Value = fila.Item("NombreCampoRetocado")
                miFILA.Cells.Add(textBOX)

                textBOX = New DataGridViewTextBoxCell()
                textBOX.Value = fila.Item("NombreCampoReal")
                miFILA.Cells.Add(textBOX)

                miGRID.Rows.Add(miFILA)

            Next
            miTABLA = Nothing
            cm = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-245", "Error cargando checkedlistBox: " & Err.Description, "CargarListbox Pablo", False)
        End Try


    End Sub

    ''' <summary>
    ''' Adds one item for each row of NombreCampoRetocado and checks it when that row's Orden is not
    ''' NULL. Items are appended, not replaced.
    ''' </summary>
    Public Sub CargarCheckedListBox(query As String, chkList As CheckedListBox)
        Dim miTABLA As New DataTable
        Dim cm As SqlClient.SqlCommand
        Dim contador As Integer

        Try
            cm = New SqlClient.SqlCommand(query, cn)
            miTABLA.Load(cm.ExecuteReader())

            contador = 0
            chkList.Visible = True

            For Each fila As DataRow In miTABLA.Rows
                chkList.Items.Add(fila.Item("NombreCampoRetocado"))
                ' The counter starts at 0 and is used as the item index. The list must therefore
                ' be empty before the call, or the checks land on items that were already there.
                If IsDBNull(fila.Item("Orden")) = False Then chkList.SetItemChecked(contador, True)
                contador = contador + 1
            Next
            miTABLA = Nothing
            cm = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-18", "Error cargando checkedlistBox: " & Err.Description, "CargarListbox Pablo", False)
        End Try
    End Sub

End Module

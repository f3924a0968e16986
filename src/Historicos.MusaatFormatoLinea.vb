' Builds fixed-width text lines from data rows and appends them to a disk file, then saves the
' month's history rows and flags their source records. inicializarTabla must run before the dump.
' It gives DS_Musaat_Historicos an empty MUSAAT_historico table and gives the adapter an insert
' command, so rows placed in that table are inserted on Update. VolcarDatosMUSAAT_HISTORICOS then
' replaces the selected month's stored rows with those rows and sets GENERADA for the claves in
' Generadas. Errors in the first three routines are logged through AlmacenarERROR with incidence
' codes 271-6, 271-7 and 271-8 and are not rethrown.
Imports System.Data.SqlClient
Partial Public Class Historicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clave values of the monthly records that produced lines. The dump converts each non-empty
    ''' entry with CLng and marks that record as generated.
    ''' </summary>
    Private Generadas() As String

    ''' <summary>
    ''' Adapter over MUSAAT_historico whose only generated command is the insert. Update therefore
    ''' persists only rows added to DS_Musaat_Historicos.
    ''' </summary>
    Private DA_Musaat_Historicos As SqlDataAdapter
    ''' <summary>
    ''' Set after a complete dump and checked before the next one, so the delete, insert and flag
    ''' sequence runs once until this is cleared.
    ''' </summary>
    Private almacenado As Boolean

    ''' <summary>
    ''' Appends one record line to the file at path Disco. Fields are concatenated in column order,
    ''' and a DBNull column is replaced by as many spaces as its field width, so a row of all nulls
    ''' yields 524 spaces. Returns True only after the line is written.
    ''' </summary>
    Private Function FormateoLineaDiscoMusaat(Disco As String, dr As DataRow) As Boolean
        Dim P_Linea As String = ""

        Try
            ' The result starts as False, so any exception before the write leaves the function
            ' reporting failure.
            FormateoLineaDiscoMusaat = False
            'Posición 1 a 2
            If Not IsDBNull(dr.Item("MEDIADOR")) Then
                ' P_Linea is still empty here, so this keeps the first two characters of MEDIADOR.
                ' Mid does not pad, so a one-character value yields a one-character field and
                ' shifts every later position left by one.
                P_Linea = Mid(P_Linea & dr.Item("MEDIADOR"), 1, 2)
            Else
                P_Linea &= Space(2)
            End If
            'Posición 3 a 8
            If Not IsDBNull(dr.Item("M_LIQUID")) Then
                ' Mid caps the first nine fields at their widths, e.g. a 7-character M_LIQUID
                ' keeps only 6. Shorter values still come through unpadded.
                P_Linea &= Mid(dr.Item("M_LIQUID"), 1, 6)
            Else
                P_Linea &= Space(6)
            End If
            'Posición 9
            If Not IsDBNull(dr.Item("MONEDA")) Then
                P_Linea &= Mid(dr.Item("MONEDA"), 1, 1)
            Else
                P_Linea &= Space(1)
            End If
            'Posición 10
            If Not IsDBNull(dr.Item("T_VISADO_REG")) Then
                P_Linea &= Mid(dr.Item("T_VISADO_REG"), 1, 1)
            Else
                P_Linea &= Space(1)
            End If
            'Posición 11 a 22
            If Not IsDBNull(dr.Item("N_VISADO_REG")) Then
                P_Linea &= Mid(dr.Item("N_VISADO_REG"), 1, 12)
            Else
                P_Linea &= Space(12)
            End If
            'Posición 23 a 52
            If Not IsDBNull(dr.Item("EMPLAZAM")) Then
                P_Linea &= Mid(dr.Item("EMPLAZAM"), 1, 30)
            Else
                P_Linea &= Space(30)
            End If
            'Posición 53 a 57
            If Not IsDBNull(dr.Item("COD_POST")) Then
                P_Linea &= Mid(dr.Item("COD_POST"), 1, 5)
            Else
                P_Linea &= Space(5)
            End If
            'Posición 58 a 69
            If Not IsDBNull(dr.Item("VISAREG_ANT")) Then
                P_Linea &= Mid(dr.Item("VISAREG_ANT"), 1, 12)
            Else
                P_Linea &= Space(12)
            End If
            'Posición 70 a 77
            If Not IsDBNull(dr.Item("F_VISADO_REG")) Then
                P_Linea &= Mid(dr.Item("F_VISADO_REG"), 1, 8)
            Else
                P_Linea &= Space(8)
            End If
            'Posición 78 a 85
            If Not IsDBNull(dr.Item("F_CALCUL")) Then
                ' From here on, values are appended exactly as stored, without Mid. The position
                ' ranges in the comments hold only when each stored value already has its exact
                ' width.
                P_Linea &= dr.Item("F_CALCUL")
            Else
                P_Linea &= Space(8)
            End If
            'Posición 86 a 95
            If Not IsDBNull(dr.Item("NIF_ASEG")) Then
                P_Linea &= dr.Item("NIF_ASEG")
            Else
                P_Linea &= Space(10)
            End If
            'Posición 96 a 98
            If Not IsDBNull(dr.Item("PREFIJO")) Then
                P_Linea &= dr.Item("PREFIJO")
            Else
                P_Linea &= Space(3)
            End If
            'Posición 99 a 106
            If Not IsDBNull(dr.Item("NUM_POL")) Then
                P_Linea &= dr.Item("NUM_POL")
            Else
                P_Linea &= Space(8)
            End If
            'Posición 107 a 112
            If Not IsDBNull(dr.Item("NUM_MUT")) Then
                P_Linea &= dr.Item("NUM_MUT")
            Else
                P_Linea &= Space(6)
            End If
            'Posición 113 a 127
            If Not IsDBNull(dr.Item("PEM")) Then
                P_Linea &= dr.Item("PEM")
            Else
                P_Linea &= Space(15)
            End If
            'Posición 128 a 130
            If Not IsDBNull(dr.Item("T_INTERV")) Then
                P_Linea &= dr.Item("T_INTERV")
            Else
                P_Linea &= Space(3)
            End If
            'Posición 131 a 133
            If Not IsDBNull(dr.Item("T_OBRA")) Then
                P_Linea &= dr.Item("T_OBRA")
            Else
                P_Linea &= Space(3)
            End If
            'Posición 134 a 136
            If Not IsDBNull(dr.Item("SEGURID")) Then
                P_Linea &= dr.Item("SEGURID")
            Else
                P_Linea &= Space(3)
            End If
            'Posición 137
            If Not IsDBNull(dr.Item("OBRA_OFI")) Then
                P_Linea &= dr.Item("OBRA_OFI")
            Else
                P_Linea &= Space(1)
            End If
            'Posición 138 a 144
            If Not IsDBNull(dr.Item("PORCENT")) Then
                P_Linea &= dr.Item("PORCENT")
            Else
                P_Linea &= Space(7)
            End If
            'Posición 145 a 150
            If Not IsDBNull(dr.Item("SUPERFIC")) Then
                P_Linea &= dr.Item("SUPERFIC")
            Else
                P_Linea &= Space(6)
            End If
            'Posición 151 a 158
            If Not IsDBNull(dr.Item("VOLUMEN")) Then
                P_Linea &= dr.Item("VOLUMEN")
            Else
                P_Linea &= Space(8)
            End If
            'Posición 159 a 170
            If Not IsDBNull(dr.Item("PRIMA_T")) Then
                P_Linea &= dr.Item("PRIMA_T")
            Else
                P_Linea &= Space(12)
            End If
            'Posición 171 a 180
            If Not IsDBNull(dr.Item("NIF_P")) Then
                P_Linea &= dr.Item("NIF_P")
            Else
                P_Linea &= Space(10)
            End If
            'Posición 181 a 210
            If Not IsDBNull(dr.Item("NOM_P")) Then
                P_Linea &= dr.Item("NOM_P")
            Else
                P_Linea &= Space(30)
            End If
            'Posición 211 a 240
            If Not IsDBNull(dr.Item("DOMIC_P")) Then
                P_Linea &= dr.Item("DOMIC_P")
            Else
                P_Linea &= Space(30)
            End If
            'Posición 241 a 245
            If Not IsDBNull(dr.Item("C_POST_P")) Then
                P_Linea &= dr.Item("C_POST_P")
            Else
                P_Linea &= Space(5)
            End If
            'Posición 246 a 260
            If Not IsDBNull(dr.Item("GARANTIA")) Then
                P_Linea &= dr.Item("GARANTIA")
            Else
                P_Linea &= Space(15)
            End If
            'Posición 261 a 265
            If Not IsDBNull(dr.Item("COEF_PER")) Then
                P_Linea &= dr.Item("COEF_PER")
            Else
                P_Linea &= Space(5)
            End If
            'Posición 266 a 295
            If Not IsDBNull(dr.Item("NOM_APEL")) Then
                P_Linea &= dr.Item("NOM_APEL")
            Else
                P_Linea &= Space(30)
            End If
            'Posición 296
            If Not IsDBNull(dr.Item("D_COND")) Then
                P_Linea &= dr.Item("D_COND")
            Else
                P_Linea &= Space(1)
            End If
            'Posición 297
            If Not IsDBNull(dr.Item("COLINDAN")) Then
                P_Linea &= dr.Item("COLINDAN")
            Else
                P_Linea &= Space(1)
            End If
            'Posición 298
            If Not IsDBNull(dr.Item("INT_FORZ")) Then
                P_Linea &= dr.Item("INT_FORZ")
            Else
                P_Linea &= Space(1)
            End If
            'Posición 299
            If Not IsDBNull(dr.Item("DAP")) Then
                P_Linea &= dr.Item("DAP")
            Else
                P_Linea &= Space(1)
            End If
            'Posición 300 a 301
            If Not IsDBNull(dr.Item("ZONA")) Then
                P_Linea &= dr.Item("ZONA")
            Else
                P_Linea &= Space(2)
            End If
            'Posición 302
            If Not IsDBNull(dr.Item("OBRA_COM")) Then
                P_Linea &= dr.Item("OBRA_COM")
            Else
                P_Linea &= Space(1)
            End If
            'Posición 303 a 310
            If Not IsDBNull(dr.Item("F_RENUNCIA")) Then
                P_Linea &= dr.Item("F_RENUNCIA")
            Else
                P_Linea &= Space(8)
            End If
            'Posición 311 a 318
            If Not IsDBNull(dr.Item("F_EXTORNO")) Then
                P_Linea &= dr.Item("F_EXTORNO")
            Else
                P_Linea &= Space(8)
            End If
            'Posición 319 a 328
            If Not IsDBNull(dr.Item("NIF_PROMO")) Then
                P_Linea &= dr.Item("NIF_PROMO")
            Else
                P_Linea &= Space(10)
            End If
            'Posición 329 a 358
            If Not IsDBNull(dr.Item("NOM_PROMO")) Then
                P_Linea &= dr.Item("NOM_PROMO")
            Else
                P_Linea &= Space(30)
            End If
            'Posición 359 a 388
            If Not IsDBNull(dr.Item("DIR_PROMO")) Then
                P_Linea &= dr.Item("DIR_PROMO")
            Else
                P_Linea &= Space(30)
            End If
            'Posición 389 a 393
            If Not IsDBNull(dr.Item("CP_PROMO")) Then
                P_Linea &= dr.Item("CP_PROMO")
            Else
                P_Linea &= Space(5)
            End If
            'Posición 394 a 423
            If Not IsDBNull(dr.Item("LOC_PROMO")) Then
                P_Linea &= dr.Item("LOC_PROMO")
            Else
                P_Linea &= Space(30)
            End If
            'Posición 424 a 453
            If Not IsDBNull(dr.Item("PROV_PROMO")) Then
                P_Linea &= dr.Item("PROV_PROMO")
            Else
                P_Linea &= Space(30)
            End If
            'Posición 454 a 456
            If Not IsDBNull(dr.Item("NUM_VIV")) Then
                P_Linea &= dr.Item("NUM_VIV")
            Else
                P_Linea &= Space(3)
            End If
            'Posición 457 a 459
            If Not IsDBNull(dr.Item("PL_S_RAS")) Then
                P_Linea &= dr.Item("PL_S_RAS")
            Else
                P_Linea &= Space(3)
            End If
            'Posición 460 a 464
            If Not IsDBNull(dr.Item("SU_S_RAS")) Then
                P_Linea &= dr.Item("SU_S_RAS")
            Else
                P_Linea &= Space(5)
            End If
            'Posición 465 a 467
            If Not IsDBNull(dr.Item("PL_B_RAS")) Then
                P_Linea &= dr.Item("PL_B_RAS")
            Else
                P_Linea &= Space(3)
            End If
            'Posición 468 a 472
            If Not IsDBNull(dr.Item("SU_B_RAS")) Then
                P_Linea &= dr.Item("SU_B_RAS")
            Else
                P_Linea &= Space(5)
            End If
            'Posición 473 a 474
            If Not IsDBNull(dr.Item("TIPO_CONS")) Then
                P_Linea &= dr.Item("TIPO_CONS")
            Else
                P_Linea &= Space(2)
            End If
            'Posición 475 a 477
            If Not IsDBNull(dr.Item("DURAC_OBRA")) Then
                P_Linea &= dr.Item("DURAC_OBRA")
            Else
                P_Linea &= Space(3)
            End If
            'Posición 478 a 485
            If Not IsDBNull(dr.Item("F_FIN_OBRA")) Then
                P_Linea &= dr.Item("F_FIN_OBRA")
            Else
                P_Linea &= Space(8)
            End If
            'Posición 486 a 510
            If Not IsDBNull(dr.Item("OBSERVAC")) Then
                P_Linea &= dr.Item("OBSERVAC")
            Else
                P_Linea &= Space(25)
            End If
            'Posición 511 a 524
            If Not IsDBNull(dr.Item("LIBRE")) Then
                ' LIBRE closes the line at position 524 when every earlier field had its full
                ' width.
                P_Linea &= dr.Item("LIBRE")
            Else
                P_Linea &= Space(14)
            End If

            ' Append mode creates the file if it does not exist and otherwise adds to its end, so
            ' repeated calls build the file one line per row.
            FileOpen(15, Disco, OpenMode.Append)
            ' PrintLine writes the text followed by a line terminator.
            PrintLine(15, P_Linea)
            ' The file number is closed after every line, so each call opens and releases file 15
            ' on its own.
            FileClose(15)
            FormateoLineaDiscoMusaat = True
        Catch ex As Exception
            ' The message is logged without interrupting the caller, and the False result tells
            ' the caller that this line was not written.
            AlmacenarERROR("Incidencia-" & CStr(271) & "-" & CStr(6), ex.Message, "Procesar disco fomento Inicio Obra", False)
            FormateoLineaDiscoMusaat = False
        End Try
    End Function

    ''' <summary>
    ''' Prepares the empty table and insert command used later by VolcarDatosMUSAAT_HISTORICOS.
    ''' </summary>
    Private Sub inicializarTabla()
        Try
            ' A new DataSet replaces any previous one, dropping rows not yet saved.
            DS_Musaat_Historicos = New DataSet
            ' The conexion name chooses which of the two connections the adapter uses. The same
            ' name is passed to LanzarSQL in the dump.
            If conexion = "cnColegio" Then
                ' The condition 0>1 is never true, so Fill returns no rows and loads only the
                ' column layout of MUSAAT_historico.
                DA_Musaat_Historicos = New SqlDataAdapter("Select * from MUSAAT_historico WHERE 0>1", cnColegio)
            Else
                DA_Musaat_Historicos = New SqlDataAdapter("Select * from MUSAAT_historico WHERE 0>1", cn)
            End If

            DA_Musaat_Historicos.Fill(DS_Musaat_Historicos, "MUSAAT_historico")
            ' The command builder derives the INSERT from the schema fetched by the SELECT above,
            ' which is why Fill must run first.
            Dim myCB As New SqlCommandBuilder(DA_Musaat_Historicos)
            DA_Musaat_Historicos.InsertCommand = myCB.GetInsertCommand
        Catch EX As Exception
            AlmacenarERROR("Incidencia-" & CStr(271) & "-" & CStr(7), EX.Message, "Procesar disco fomento Inicio Obra", False)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the delete before the insert so that regenerating a month replaces its history instead
    ''' of adding duplicates. The source records are then marked.
    ''' </summary>
    Private Sub VolcarDatosMUSAAT_HISTORICOS()
        Dim Linea As String
        Try
            ' A failure after the delete leaves almacenado False, so a later call repeats the
            ' whole sequence from the delete.
            If Not almacenado Then
                ' The key is the month number (SelectedIndex + 1, so index 0 is month 1) passed
                ' through PonerrellenocadIzq with width 2 and fill "0", followed by the year. CInt
                ' throws on a non-numeric year, and that goes to the Catch before anything is
                ' deleted.
                LanzarSQL("Delete From MUSAAT_historico WHERE M_LIQUID = " & PonerrellenocadIzq(CStr(ComboBoxMes.SelectedIndex + 1), 2, "0") & CStr(CInt(ComboBoxAno.Text)), conexion)

                ' Inserts every row added to the MUSAAT_historico table through the insert command
                ' built in inicializarTabla.
                DA_Musaat_Historicos.Update(DS_Musaat_Historicos, "MUSAAT_historico")

                ' If Generadas is Nothing, this loop throws and the Catch logs it, leaving
                ' almacenado False even though the insert has already run.
                For Each Linea In Generadas
                    If Linea <> "" Then
                        ' Empty entries are skipped. CLng rejects non-numeric text, so a bad clave
                        ' raises an exception before almacenado is set.
                        LanzarSQL("Update MUSAAT_historico_mensual SET GENERADA = 1 WHERE clave = " & CStr(CLng(Linea)), conexion)
                    End If
                Next
                almacenado = True
            End If
        Catch EX As Exception
            AlmacenarERROR("Incidencia-" & CStr(271) & "-" & CStr(8), EX.Message, "Procesar disco fomento Inicio Obra", False)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the number of days in month Mes, given as a number without a leading zero.
    ''' </summary>
    Private Function DiasMaximos(Mes As String, Optional Ano As Integer = 0) As Integer
        If Not IsNumeric(Ano) Then
            MsgBox("atención a la fecha solicitada, si es para febrero y es bisiesto puede tener problemas", MsgBoxStyle.Information, "Advertencia")
            Ano = Year(G_FechaServidor_S)
        End If

        ' Zero, which is also the default when Ano is omitted, shows a warning and falls back to
        ' the year of G_FechaServidor_S.
        If Ano = 0 Then
            MsgBox("atención a la fecha solicitada, si es para febrero y es bisiesto puede tener problemas", MsgBoxStyle.Information, "Advertencia")
            Ano = Year(G_FechaServidor_S)
        End If
        ' The comparison is on exact text, so "02" matches no case and returns 30.
        Select Case Mes
            Case "2"
                ' February gives 29 when Es_Bisiesto(Ano) is true and 28 otherwise, e.g. Mes "2"
                ' with Ano 0 uses the server date's year.
                If Es_Bisiesto(Ano) Then
                    DiasMaximos = 29
                Else
                    DiasMaximos = 28
                End If
            Case "1", "3", "5", "7", "8", "10", "12"
                DiasMaximos = 31
            ' Every other text, including "4", "6", "9" and "11" and any unexpected value, returns
            ' 30.
            Case Else
                DiasMaximos = 30
        End Select
    End Function
End Class

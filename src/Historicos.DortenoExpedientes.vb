' Writes one month's records from DORTENO_REGISTROS into a text file under the historical-disks
' folder, with one line per record built by joining columns at set widths. The month and year
' chosen in ComboBoxMes and ComboBoxAno form a single key. That key is both the file-name suffix
' and the DATA_FITXER filter, so the file holds the rows tagged with that key. Any earlier file
' for the key is deleted first, and then each row is appended in the query's sort order. While
' building lines the routine also counts rows by their VOR_T code into five counters owned by the
' caller, and it logs errors instead of passing them on.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class Historicos
    Inherits Form

    ''' <summary>
    ''' The five counters are passed ByRef and are only ever incremented, never zeroed here. The
    ''' caller must set their starting values before the call and reads the totals afterwards. Each
    ''' row adds to at most one of them, chosen by its VOR_T code.
    ''' </summary>
    Private Sub DiscoExpedientesDorteno(ByRef altas As Integer, ByRef Modificaciones As Integer, ByRef F_Obra As Integer, ByRef Renuncia As Integer, _
                                       ByRef Anulaciones As Integer)
        'Fecha: 29/04/2014
        'Disco de EXPEDIENTES día--Se almacena en:
        '       \HistoricosDiscos\Catalana\Disco_Expedientes_+Mes año+.txt
        'El fichero se genera mensualmente
        Dim cmd As New SqlClient.SqlCommand, tabla As New DataTable
        Dim sSql As String
        ' linea is cleared at the start of every row. Each column below appends to it in a fixed
        ' order, and that order is the column layout of the file, so moving a block moves the
        ' field to another position in every line.
        Dim carpetaDestino As String, fechaFichero As String, linea As String = ""
        ' The trailing backslash lets the file name be concatenated straight onto carpetaDestino.
        ' G_HistoricosDiscos is joined to "Catalana" without a separator, so it must already end
        ' with one for the folder to land inside it.
        carpetaDestino = G_HistoricosDiscos & "Catalana" & "\"

        ' Folder creation, the query and every append all sit inside this one Try, so no exception
        ' reaches the caller. A failure is only logged, and any lines already appended stay in the
        ' file.
        Try
            'Vemos si existe el directorio destino
            If Not Directory.Exists(carpetaDestino) Then Directory.CreateDirectory(carpetaDestino)

            'Vemos si existe el historico
            fechaFichero = funcionesGenerales.PonerrellenocadIzq(CStr(ComboBoxMes.SelectedIndex + 1), 2, "0")
            ' SelectedIndex is zero-based, hence the +1. With the fourth month selected (index 3),
            ' the text "4" goes to PonerrellenocadIzq with width 2 and fill "0", and the year text
            ' from ComboBoxAno is added after it. This one string both names the file and filters
            ' the query, so the two always refer to the same month.
            fechaFichero = fechaFichero & ComboBoxAno.Text

            ' Lines are later written in Append mode, so an existing file for the same key is
            ' removed first. Without this, running the export twice for one month would leave both
            ' sets of lines in the file. If the query then returns no rows, nothing is appended
            ' after the deletion.
            If File.Exists(carpetaDestino & "Disco_Expedientes_" & fechaFichero & ".txt") Then _
                My.Computer.FileSystem.DeleteFile(carpetaDestino & "Disco_Expedientes_" & fechaFichero & ".txt")
            ' The wait cursor is set only after the folder and file steps. Any failure from here
            ' on is caught, and the Catch branch puts the default cursor back.
            Cursor = Cursors.WaitCursor

            ' The ORDER BY sets the line order in the output file: by visa code first, then by
            ' colegiado number, then by promoter name.
            sSql = "select * from DORTENO_REGISTROS WHERE DATA_FITXER=@DATA_FITXER ORDER BY " & _
                "CODVISADO ASC, CCOLEGIADOOFICIAL, PROM_NOM"

            ' conexion is compared as exact text. Any value other than "cnColegio" sends the query
            ' through cn instead.
            If conexion = "cnColegio" Then
                cmd = New SqlClient.SqlCommand(sSql, cnColegio)
            Else
                cmd = New SqlClient.SqlCommand(sSql, cn)
            End If
            ' AddWithValue types the parameter from the String fechaFichero, so DATA_FITXER is
            ' matched against the same text used in the file name.
            cmd.Parameters.AddWithValue("@DATA_FITXER", fechaFichero)

            ' ExecuteReader needs the chosen connection to be open already. All rows are loaded
            ' into the DataTable before the loop starts, so no lines are written until the whole
            ' query has been read.
            tabla.Load(cmd.ExecuteReader)
            ' Each row produces exactly one line, and that line is appended to the file at the end
            ' of the iteration.
            For Each row As DataRow In tabla.Rows

                '-----------------
                linea = ""
                ' DATA_FITXER is trimmed but, unlike the columns further down, it is not tested
                ' for blank text. A null value is replaced by six spaces, so the following columns
                ' keep their position.
                If Not IsDBNull(row("DATA_FITXER")) Then
                    linea = linea & PonerrellenocadDer(Trim(row("DATA_FITXER")), 6, " ")
                Else
                    linea = linea & Space(6)
                End If

                'Ponemos colegio y codigo de colegio
                'COLEG_VR
                If Not IsDBNull(row("COLEG_VR")) Then
                    ' COLEG_VR, COLEG_CZ, VOR, VOR_T, CodExpediente, codvisado and VOR_DATA reach
                    ' the helper untrimmed and without a blank test. A blank string is therefore
                    ' passed to PonerrellenocadDer instead of being turned into Space(n).
                    linea = linea & PonerrellenocadDer(row("COLEG_VR"), 2, " ")
                Else
                    linea = linea & Space(2)
                End If
                'COLEG_CZ
                If Not IsDBNull(row("COLEG_CZ")) Then
                    linea = linea & PonerrellenocadDer(row("COLEG_CZ"), 2, " ")
                Else
                    linea = linea & Space(2)
                End If
                'VOR
                If Not IsDBNull(row("VOR")) Then
                    linea = linea & PonerrellenocadDer(row("VOR"), 1, " ")
                Else
                    linea = linea & Space(1)
                End If
                'VOR_T
                If Not IsDBNull(row("VOR_T")) Then
                    linea = linea & PonerrellenocadDer(row("VOR_T"), 1, " ")
                    ' UCase makes the count case-insensitive, so "a" and "A" both add to altas. A
                    ' VOR_T outside the five letters is still written to the line but counted
                    ' nowhere. A null VOR_T is neither written nor counted.
                    Select Case UCase(row("VOR_T"))
                        Case "A"
                            altas = altas + 1
                        Case "M"
                            Modificaciones = Modificaciones + 1
                        Case "F"
                            F_Obra = F_Obra + 1
                        Case "R"
                            Renuncia = Renuncia + 1
                        Case "X"
                            Anulaciones = Anulaciones + 1
                    End Select
                Else
                    linea = linea & Space(1)
                End If
                'CODEXPEDIENTE
                If Not IsDBNull(row("CodExpediente")) Then
                    ' CodExpediente and codvisado each get twelve positions. The Space(12)
                    ' branches keep that width when a value is null.
                    linea = linea & PonerrellenocadDer(row("CodExpediente"), 12, " ")
                Else
                    linea = linea & Space(12)
                End If
                'CODVISADO
                If Not IsDBNull(row("codvisado")) Then
                    linea = linea & PonerrellenocadDer(row("codvisado"), 12, " ")
                Else
                    linea = linea & Space(12)
                End If
                'VOR_DATA
                If Not IsDBNull(row("VOR_DATA")) Then
                    linea = linea & PonerrellenocadDer(row("VOR_DATA"), 8, " ")
                Else
                    linea = linea & Space(8)
                End If

                '-----------------
                If Not IsDBNull(row("cColegiadoOficial")) Then
                    ' From here on each column is checked twice. Both null and text that is blank
                    ' after Trim give Space(n), so the helper only ever receives trimmed,
                    ' non-empty text. The width passed to the helper and the Space width must stay
                    ' equal, or every later column shifts.
                    If Not Trim(row("cColegiadoOficial")) = "" Then
                        ' This is the only column filled on the left with "0", using
                        ' PonerrellenocadIzq. For example, a colegiado value of "123" goes in with
                        ' width 6 and fill "0", while all other columns use PonerrellenocadDer
                        ' with a space.
                        linea = linea & PonerrellenocadIzq(Trim(row("cColegiadoOficial")), 6, "0")
                    Else
                        linea = linea & Space(6)
                    End If
                Else
                    linea = linea & Space(6)
                End If
                If Not IsDBNull(row("COLE_NOM")) Then
                    If Not Trim(row("COLE_NOM")) = "" Then
                        ' COLE_NOM takes 75 positions. Names longer than that are handed to the
                        ' helper with width 75 as they are, so what fits depends on
                        ' PonerrellenocadDer.
                        linea = linea & PonerrellenocadDer(Trim(row("COLE_NOM")), 75, " ")
                    Else
                        linea = linea & Space(75)
                    End If
                Else
                    linea = linea & Space(75)
                End If
                If Not IsDBNull(row("COLE_PAR")) Then
                    If Not Trim(row("COLE_PAR")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("COLE_PAR")), 6, " ")
                    Else
                        linea = linea & Space(6)
                    End If
                Else
                    linea = linea & Space(6)
                End If
                If Not IsDBNull(row("DNI")) Then
                    If Not Trim(row("DNI")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("DNI")), 10, " ")
                    Else
                        linea = linea & Space(10)
                    End If
                Else
                    linea = linea & Space(10)
                End If

                '-----------------
                If Not IsDBNull(row("OBR_ADR")) Then
                    If Not Trim(row("OBR_ADR")) = "" Then
                        ' OBR_ADR and OBR_CAT are the two 100-position columns in the works block.
                        ' With OBR_POB at 75, these three make up most of that block's width.
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_ADR")), 100, " ")
                    Else
                        linea = linea & Space(100)
                    End If
                Else
                    linea = linea & Space(100)
                End If
                If Not IsDBNull(row("OBR_NUM")) Then
                    If Not Trim(row("OBR_NUM")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_NUM")), 4, " ")
                    Else
                        linea = linea & Space(4)
                    End If
                Else
                    linea = linea & Space(4)
                End If
                If Not IsDBNull(row("OBR_CP")) Then
                    If Not Trim(row("OBR_CP")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_CP")), 5, " ")
                    Else
                        linea = linea & Space(5)
                    End If
                Else
                    linea = linea & Space(5)
                End If
                If Not IsDBNull(row("OBR_POB")) Then
                    If Not Trim(row("OBR_POB")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_POB")), 75, " ")
                    Else
                        linea = linea & Space(75)
                    End If
                Else
                    linea = linea & Space(75)
                End If
                If Not IsDBNull(row("OBR_CAT")) Then
                    If Not Trim(row("OBR_CAT")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_CAT")), 100, " ")
                    Else
                        linea = linea & Space(100)
                    End If
                Else
                    linea = linea & Space(100)
                End If
                If Not IsDBNull(row("OBR_PEM")) Then
                    If Not Trim(row("OBR_PEM")) = "" Then
                        ' If OBR_PEM is numeric in the table, Trim converts it to text using the
                        ' current culture. The decimal separator written to the file then depends
                        ' on the machine's regional settings.
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_PEM")), 15, " ")
                    Else
                        linea = linea & Space(15)
                    End If
                Else
                    linea = linea & Space(15)
                End If
                If Not IsDBNull(row("OBR_TI")) Then
                    If Not Trim(row("OBR_TI")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_TI")), 3, " ")
                    Else
                        linea = linea & Space(3)
                    End If
                Else
                    linea = linea & Space(3)
                End If
                If Not IsDBNull(row("OBR_TO")) Then
                    If Not Trim(row("OBR_TO")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_TO")), 3, " ")
                    Else
                        linea = linea & Space(3)
                    End If
                Else
                    linea = linea & Space(3)
                End If
                If Not IsDBNull(row("OBR_TD")) Then
                    If Not Trim(row("OBR_TD")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_TD")), 3, " ")
                    Else
                        linea = linea & Space(3)
                    End If
                Else
                    linea = linea & Space(3)
                End If
                If Not IsDBNull(row("OBR_OFI")) Then
                    If Not Trim(row("OBR_OFI")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_OFI")), 1, " ")
                    Else
                        linea = linea & Space(1)
                    End If
                Else
                    linea = linea & Space(1)
                End If

                If Not IsDBNull(row("OBR_VOL")) Then
                    If Not Trim(row("OBR_VOL")) = "" Then
                        ' OBR_VOL gets eight positions. After it come the one-character OBR_COL,
                        ' three-character OBR_NE and four-character OBR_NH.
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_VOL")), 8, " ")
                    Else
                        linea = linea & Space(8)
                    End If
                Else
                    linea = linea & Space(8)
                End If
                If Not IsDBNull(row("OBR_COL")) Then
                    If Not Trim(row("OBR_COL")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_COL")), 1, " ")
                    Else
                        linea = linea & Space(1)
                    End If
                Else
                    linea = linea & Space(1)
                End If
                If Not IsDBNull(row("OBR_NE")) Then
                    If Not Trim(row("OBR_NE")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_NE")), 3, " ")
                    Else
                        linea = linea & Space(3)
                    End If
                Else
                    linea = linea & Space(3)
                End If
                If Not IsDBNull(row("OBR_NH")) Then
                    If Not Trim(row("OBR_NH")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_NH")), 4, " ")
                    Else
                        linea = linea & Space(4)
                    End If
                Else
                    linea = linea & Space(4)
                End If

                '-----------------
                If Not IsDBNull(row("OBR_ST")) Then
                    ' The surface columns below are mostly nine wide, with three-wide PSR and PBR
                    ' between them. Changing any single width moves every column after it.
                    If Not Trim(row("OBR_ST")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_ST")), 9, " ")
                    Else
                        linea = linea & Space(9)
                    End If
                Else
                    linea = linea & Space(9)
                End If
                If Not IsDBNull(row("OBR_SH")) Then
                    If Not Trim(row("OBR_SH")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_SH")), 9, " ")
                    Else
                        linea = linea & Space(9)
                    End If
                Else
                    linea = linea & Space(9)
                End If
                If Not IsDBNull(row("OBR_SG")) Then
                    If Not Trim(row("OBR_SG")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_SG")), 9, " ")
                    Else
                        linea = linea & Space(9)
                    End If
                Else
                    linea = linea & Space(9)
                End If
                If Not IsDBNull(row("OBR_SA")) Then
                    If Not Trim(row("OBR_SA")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_SA")), 9, " ")
                    Else
                        linea = linea & Space(9)
                    End If
                Else
                    linea = linea & Space(9)
                End If
                If Not IsDBNull(row("OBR_PSR")) Then
                    If Not Trim(row("OBR_PSR")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_PSR")), 3, " ")
                    Else
                        linea = linea & Space(3)
                    End If
                Else
                    linea = linea & Space(3)
                End If
                If Not IsDBNull(row("OBR_SSR")) Then
                    If Not Trim(row("OBR_SSR")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_SSR")), 9, " ")
                    Else
                        linea = linea & Space(9)
                    End If
                Else
                    linea = linea & Space(9)
                End If
                If Not IsDBNull(row("OBR_PBR")) Then
                    If Not Trim(row("OBR_PBR")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_PBR")), 3, " ")
                    Else
                        linea = linea & Space(3)
                    End If
                Else
                    linea = linea & Space(3)
                End If
                If Not IsDBNull(row("OBR_SBR")) Then
                    If Not Trim(row("OBR_SBR")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_SBR")), 9, " ")
                    Else
                        linea = linea & Space(9)
                    End If
                Else
                    linea = linea & Space(9)
                End If
                If Not IsDBNull(row("OBR_ALT")) Then
                    If Not Trim(row("OBR_ALT")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_ALT")), 6, " ")
                    Else
                        linea = linea & Space(6)
                    End If
                Else
                    linea = linea & Space(6)
                End If
                If Not IsDBNull(row("OBR_MTG")) Then
                    If Not Trim(row("OBR_MTG")) = "" Then
                        ' Seven one-character columns follow in a row, from OBR_MTG to OBR_NCQ. A
                        ' value longer than one character is still passed to the helper with width
                        ' 1.
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_MTG")), 1, " ")
                    Else
                        linea = linea & Space(1)
                    End If
                Else
                    linea = linea & Space(1)
                End If
                If Not IsDBNull(row("OBR_LLG")) Then
                    If Not Trim(row("OBR_LLG")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_LLG")), 1, " ")
                    Else
                        linea = linea & Space(1)
                    End If
                Else
                    linea = linea & Space(1)
                End If
                If Not IsDBNull(row("OBR_VDA")) Then
                    If Not Trim(row("OBR_VDA")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_VDA")), 1, " ")
                    Else
                        linea = linea & Space(1)
                    End If
                Else
                    linea = linea & Space(1)
                End If
                If Not IsDBNull(row("OBR_AU")) Then
                    If Not Trim(row("OBR_AU")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_AU")), 1, " ")
                    Else
                        linea = linea & Space(1)
                    End If
                Else
                    linea = linea & Space(1)
                End If
                If Not IsDBNull(row("OBR_EG")) Then
                    If Not Trim(row("OBR_EG")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_EG")), 1, " ")
                    Else
                        linea = linea & Space(1)
                    End If
                Else
                    linea = linea & Space(1)
                End If
                If Not IsDBNull(row("OBR_CQ")) Then
                    If Not Trim(row("OBR_CQ")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_CQ")), 1, " ")
                    Else
                        linea = linea & Space(1)
                    End If
                Else
                    linea = linea & Space(1)
                End If
                If Not IsDBNull(row("OBR_NCQ")) Then
                    If Not Trim(row("OBR_NCQ")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("OBR_NCQ")), 1, " ")
                    Else
                        linea = linea & Space(1)
                    End If
                Else
                    linea = linea & Space(1)
                End If
                If Not IsDBNull(row("CFO_TP")) Then
                    If Not Trim(row("CFO_TP")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("CFO_TP")), 1, " ")
                    Else
                        linea = linea & Space(1)
                    End If
                Else
                    linea = linea & Space(1)
                End If
                If Not IsDBNull(row("CFO_DATA")) Then
                    If Not Trim(row("CFO_DATA")) = "" Then
                        ' If CFO_DATA holds a DateTime, Trim turns it into text using the current
                        ' culture before the helper sees it. The text placed in the eight
                        ' positions then depends on the machine's date settings. The same holds
                        ' for REN_DATA and SIN_DATA below.
                        linea = linea & PonerrellenocadDer(Trim(row("CFO_DATA")), 8, " ")
                    Else
                        linea = linea & Space(8)
                    End If
                Else
                    linea = linea & Space(8)
                End If
                If Not IsDBNull(row("CFO_PER")) Then
                    If Not Trim(row("CFO_PER")) = "" Then
                        ' CFO_PER and REN_PER both take six positions, the same width used for the
                        ' colegiado number earlier in the line.
                        linea = linea & PonerrellenocadDer(Trim(row("CFO_PER")), 6, " ")
                    Else
                        linea = linea & Space(6)
                    End If
                Else
                    linea = linea & Space(6)
                End If

                '-----------------
                If Not IsDBNull(row("REN_DATA")) Then
                    If Not Trim(row("REN_DATA")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("REN_DATA")), 8, " ")
                    Else
                        linea = linea & Space(8)
                    End If
                Else
                    linea = linea & Space(8)
                End If
                If Not IsDBNull(row("REN_PER")) Then
                    If Not Trim(row("REN_PER")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("REN_PER")), 6, " ")
                    Else
                        linea = linea & Space(6)
                    End If
                Else
                    linea = linea & Space(6)
                End If
                If Not IsDBNull(row("SIN_DATA")) Then
                    If Not Trim(row("SIN_DATA")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("SIN_DATA")), 8, " ")
                    Else
                        linea = linea & Space(8)
                    End If
                Else
                    linea = linea & Space(8)
                End If
                If Not IsDBNull(row("PROM_TIP")) Then
                    If Not Trim(row("PROM_TIP")) = "" Then
                        ' PROM_TIP is a single position. It opens the promoter block, which
                        ' continues with NIF, name, address, postcode and town.
                        linea = linea & PonerrellenocadDer(Trim(row("PROM_TIP")), 1, " ")
                    Else
                        linea = linea & Space(1)
                    End If
                Else
                    linea = linea & Space(1)
                End If
                If Not IsDBNull(row("PROM_NIF")) Then
                    If Not Trim(row("PROM_NIF")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("PROM_NIF")), 10, " ")
                    Else
                        linea = linea & Space(10)
                    End If
                Else
                    linea = linea & Space(10)
                End If
                If Not IsDBNull(row("PROM_NOM")) Then
                    If Not Trim(row("PROM_NOM")) = "" Then
                        ' PROM_NOM is the third sort key of the query. Its 75 positions match the
                        ' width of COLE_NOM.
                        linea = linea & PonerrellenocadDer(Trim(row("PROM_NOM")), 75, " ")
                    Else
                        linea = linea & Space(75)
                    End If
                Else
                    linea = linea & Space(75)
                End If
                If Not IsDBNull(row("PROM_ADR")) Then
                    If Not Trim(row("PROM_ADR")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("PROM_ADR")), 100, " ")
                    Else
                        linea = linea & Space(100)
                    End If
                Else
                    linea = linea & Space(100)
                End If
                ' A constant four spaces are written unconditionally. This keeps PROM_CP and every
                ' later column at the offset they would have if that field were filled.
                linea = linea & Space(4) 'No existe el dato PROM_NCALLE
                If Not IsDBNull(row("PROM_CP")) Then
                    If Not Trim(row("PROM_CP")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("PROM_CP")), 5, " ")
                    Else
                        linea = linea & Space(5)
                    End If
                Else
                    linea = linea & Space(5)
                End If
                If Not IsDBNull(row("PROM_POB")) Then
                    If Not Trim(row("PROM_POB")) = "" Then
                        ' PROM_POB is only 25 wide, while OBR_POB is 75 wide, so the same town
                        ' text can fit in the works block and not fit here.
                        linea = linea & PonerrellenocadDer(Trim(row("PROM_POB")), 25, " ")
                    Else
                        linea = linea & Space(25)
                    End If
                Else
                    linea = linea & Space(25)
                End If
                If Not IsDBNull(row("Observaciones")) Then
                    If Not Trim(row("Observaciones")) = "" Then
                        ' Observaciones is the widest column at 255 positions. Its trimmed text
                        ' goes to the helper only when it is not blank.
                        linea = linea & PonerrellenocadDer(Trim(row("Observaciones")), 255, " ")
                    Else
                        linea = linea & Space(255)
                    End If
                Else
                    linea = linea & Space(255)
                End If
                If Not IsDBNull(row("ZUR_CER")) Then
                    If Not Trim(row("ZUR_CER")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("ZUR_CER")), 15, " ")
                    Else
                        linea = linea & Space(15)
                    End If
                Else
                    linea = linea & Space(15)
                End If
                If Not IsDBNull(row("ZUR_POL")) Then
                    If Not Trim(row("ZUR_POL")) = "" Then
                        ' ZUR_CER and ZUR_POL take fifteen positions each, and ZUR_COB takes nine.
                        ' They follow the same null/blank rule as the columns above.
                        linea = linea & PonerrellenocadDer(Trim(row("ZUR_POL")), 15, " ")
                    Else
                        linea = linea & Space(15)
                    End If
                Else
                    linea = linea & Space(15)
                End If
                If Not IsDBNull(row("ZUR_COB")) Then
                    If Not Trim(row("ZUR_COB")) = "" Then
                        linea = linea & PonerrellenocadDer(Trim(row("ZUR_COB")), 9, " ")
                    Else
                        linea = linea & Space(9)
                    End If
                Else
                    linea = linea & Space(9)
                End If

                ' ZUR_TRAM starts as one space, so a null or blank value still takes exactly one
                ' position. Unlike the other columns, it is built directly rather than through
                ' PonerrellenocadDer.
                Dim ZUR_TRAM As String = Space(1)
                Dim ZUR_TRAM2 As String = ""
                If Not IsDBNull(row("ZUR_TRAM")) Then
                    If Not Trim(row("ZUR_TRAM")) = "" Then
                        ZUR_TRAM2 = Trim(row("ZUR_TRAM"))
                        ' Only the first character of the trimmed value is kept. For example, " AB
                        ' " is trimmed to "AB" and then cut to "A".
                        ZUR_TRAM2 = Strings.Left(ZUR_TRAM2, 1)
                        ' The value was not blank after Trim and Left was applied with length 1,
                        ' so the length here is 1. The column is therefore always exactly one
                        ' character wide.
                        If Len(ZUR_TRAM2) = 1 Then
                            ZUR_TRAM = ZUR_TRAM2
                        End If
                    End If
                End If
                ' Adding up the widths gives 1091 characters when every column takes its Space
                ' branch: 44 for the first eight columns, 97 for the colegiado block, 325 for the
                ' first works block, 88 for surfaces through CFO_PER, then 537 for the rest. A row
                ' with data matches that length only if PonerrellenocadDer returns exactly the
                ' width it is given.
                linea = linea & ZUR_TRAM
                'ZUR_TRAM
                NuevLineaDC(carpetaDestino & "Disco_Expedientes_" & fechaFichero & ".txt", linea, OpenMode.Append)
            Next

            ' These resets run only when every row was written without an error. The cursor is
            ' also restored after an error.
            tabla = Nothing
            cmd = Nothing
            Cursor = Cursors.Default
        Catch ex As Exception
            Cursor = Cursors.Default
            ' Only ex.Message is passed on, together with the fixed code and labels that mark this
            ' routine. Lines appended before the failure remain in the file, and the caller's
            ' counters keep the increments already made.
            AlmacenarERROR("Incidencia-148-4", ex.Message, "fContratos - AcreditacionCFO", False)

        End Try


    End Sub

End Class

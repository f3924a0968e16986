' Builds an opening journal entry from the rows of _adm_tmp_asiento_apertura and exports it
' through GenerarCSV to apertura.csv under G_HistoricosDiscos. The button handler resets the
' status label and passes a fixed query to crearApertura. crearApertura loads the rows and adds
' two entry lines per row to the shared TablaTemporal table of myDatasetGENERICO. After the loop
' it adds one closing line that balances the whole entry. For positive amounts it also marks the
' matching member in COLEGIADOS as having a balance. TablaTemporal is cleared in the Finally block
' of every run, and the other handlers close the form or open the migration dialog.
Imports System.Data.SqlClient
Imports Newtonsoft.Json 'libreria json'

Partial Public Class econ_Contabilidad_v2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Click handler for the opening-entry button. It hides the label before the work starts, so
    ''' the message from a previous run does not stay on screen while this run is in progress.
    ''' </summary>
    Private Sub cmd_apertura_Click(sender As System.Object, e As System.EventArgs) Handles cmd_apertura.Click
        lblapertura.Text = ""
        lblapertura.Visible = False
        ' Refresh repaints the hidden label at once. crearApertura runs on the UI thread, so
        ' without this the form would not repaint until the whole run returns.
        Me.Refresh()
        ' The query selects *, so crearApertura relies on the result having columns named colegio,
        ' numcol and importe. If any of them is missing, row(...) throws and the run ends in
        ' crearApertura's Catch.
        Dim vtabla As String = "Select * from  _adm_tmp_asiento_apertura"
        ' Results are reported only through lblapertura. The label stays hidden if crearApertura
        ' ends in an exception or if GenerarCSV returns False.
        crearApertura(vtabla)
    End Sub
    ''' <summary>
    ''' Runs vsql on the shared connection cn, which SqlCommand requires to be open already, and
    ''' turns every returned row into entry lines. It returns nothing. Its effects are the CSV, the
    ''' COLEGIADOS updates and the text of lblapertura.
    ''' </summary>
    Private Sub crearApertura(ByVal vsql As String)
        Dim mycomand As New SqlCommand(vsql, cn)
        ' Declared before the Try, unlike the other working variables, so that the Catch block can
        ' append it to the error code.
        Dim CUENTA_430 As String = Nothing

        Try
            ' tmp takes its columns and types from the query result. Every value is then read
            ' through an IsDBNull check, so null fields get defaults instead of failing the
            ' conversion.
            Dim tmp As New DataTable()
            ' The whole result set is read into memory before the loop starts. The per-row UPDATE
            ' below therefore runs only after all source rows have been read.
            tmp.Load(mycomand.ExecuteReader())
            Dim vcolegio As [String]
            Dim vnumcol As [String], vimporte As Double
            Dim CUENTA_418 As String
            ' Counts every source row, including rows with a zero or null amount. It chooses the
            ' success or failure branch at the end and is the number shown in the label.
            Dim contador As Integer = 0
            ' SumaCredito adds up the signed amounts of all rows and becomes the amount of the
            ' closing line. vproxCuenta holds the five-character tail of numcol.
            Dim vproxCuenta As String, SumaCredito As Double = 0
            CUENTA_430 = "430"
            ' The starting value of CUENTA_418 never reaches an entry line, because both account
            ' variables are rebuilt for each row before any line is added.
            CUENTA_418 = "418"

            vproxCuenta = ""

            ' Each iteration reads one source row and appends its lines. The iterations share only
            ' contador and SumaCredito; the account variables are rebuilt every time.
            For Each row As DataRow In tmp.Rows
                contador = contador + 1
                'recogo los datos de cada registro de cobros
                If Not IsDBNull(row("colegio")) Then
                    ' A DBNull colegio becomes the empty string, so the account codes then go
                    ' straight from the prefix to the numcol digits. For example, "430" & "" &
                    ' "12345" gives "43012345".
                    vcolegio = row("colegio")
                Else
                    vcolegio = ""
                End If
                ' A DBNull numcol becomes "". The account codes are then the prefix followed by
                ' colegio alone, and the COLEGIADOS update below matches on colegio alone.
                If Not IsDBNull(row("numcol")) Then
                    vnumcol = row("numcol")
                Else
                    vnumcol = ""
                End If
                If Not IsDBNull(row("importe")) Then
                    ' row("importe") is converted implicitly to Double. A null amount counts as
                    ' zero, so it takes the zero branch, still adds two lines and still counts in
                    ' contador.
                    vimporte = row("importe")
                Else
                    vimporte = 0
                End If

                ' Takes the last five characters of numcol, so "0012345" gives "12345". A numcol
                ' shorter than five characters is taken whole, and the empty string used for
                ' a DBNull numcol adds nothing. Two
                ' numcols in the same colegio that end in the same five characters produce the
                ' same account codes.
                vproxCuenta = Microsoft.VisualBasic.Strings.Right(vnumcol, 5)
                ' For example, colegio "28" and numcol "0012345" give CUENTA_430 "4302812345" and
                ' CUENTA_418 "4182812345". The code length varies with the length of colegio, and
                ' also with numcol when numcol is under five characters.
                CUENTA_430 = "430" & vcolegio & vproxCuenta
                ' Built from the same parts as CUENTA_430, so a member's 418 and 430 accounts
                ' differ only in their three-character prefix.
                CUENTA_418 = "418" & vcolegio & vproxCuenta

                '            DEBE ASIENTO APERTURA
                'SI IMPORTE >0
                If (vimporte > 0) Then

                    ' Only for a positive amount, the member is marked with ccolegiadoconsaldo=1.
                    ' The statement runs at once on cn and is not part of any transaction here. If
                    ' a later row fails, members already updated keep the flag even though all
                    ' entry lines are discarded.
                    Dim pasoDatos As String
                    pasoDatos = "UPDATE COLEGIADOS SET ccolegiadoconsaldo=1 WHERE ccolegiadooficial = @oficial"
                    Dim pasoDatos_comand As New SqlCommand(pasoDatos, cn)
                    ' Uses colegio and the whole numcol, so "28" and "0012345" give "280012345".
                    ' The account codes above use only the last five characters of numcol.
                    pasoDatos_comand.Parameters.AddWithValue("@oficial", vcolegio & vnumcol)
                    pasoDatos_comand.ExecuteNonQuery()
                    ' Positive amount. The 418 line carries the amount in campo29, and the 430
                    ' line that follows has zeros in both amount columns. Rows.Add() with no
                    ' values puts an empty row into the table first, and the fields are filled in
                    ' afterwards. Columns not assigned keep the table's default value.
                    Dim neweuo As DataRow = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add()
                    ' campo1, campo2, campo6 and campo27 get the same fixed values on every line
                    ' of the entry, including the closing line.
                    neweuo.Item("campo1") = "1"
                    neweuo.Item("campo2") = "20141003"
                    neweuo.Item("campo3") = CUENTA_418
                    neweuo.Item("campo4") = ""
                    neweuo.Item("campo5") = "0.00"
                    neweuo.Item("campo6") = "ASIENTO APERTURA"
                    neweuo.Item("campo7") = "0.00"
                    neweuo.Item("campo8") = "0"
                    neweuo.Item("campo9") = "0.00"
                    neweuo.Item("campo10") = "0"
                    neweuo.Item("campo11") = "0.00"
                    neweuo.Item("campo12") = ""
                    neweuo.Item("campo16") = "0"
                    neweuo.Item("campo17") = "0"
                    neweuo.Item("campo18") = "0"
                    neweuo.Item("campo19") = "0.000000" 'campo lleno
                    neweuo.Item("campo20") = "0.00" 'campo lleno
                    neweuo.Item("campo21") = "0.00" 'campo lleno
                    neweuo.Item("campo23") = ""
                    neweuo.Item("campo26") = "0.00"
                    neweuo.Item("campo27") = "2"
                    neweuo.Item("campo28") = "0.00"
                    ' Format uses the current culture, and Replace turns a decimal comma into a
                    ' dot. For example, 1234.5 under a comma-decimal culture becomes "1234,50" and
                    ' then "1234.50". The "0.00" pattern has no grouping, so no thousands
                    ' separator can be caught by the Replace.
                    neweuo.Item("campo29") = Replace(Format(vimporte, "0.00"), ",", ".") 'campo lleno
                    neweuo.Item("campo30") = "0.00"
                    neweuo.Item("campo31") = "FALSE"
                    neweuo.Item("campo33") = ""
                    neweuo.Item("campo34") = "0"
                    neweuo.Item("campo35") = "0.00"
                    neweuo.Item("campo36") = "0.00"
                    neweuo.Item("campo37") = "FALSE"
                    neweuo.Item("campo38") = ""
                    neweuo.Item("campo39") = "E"
                    neweuo.Item("campo40") = "FALSE"
                    neweuo.Item("campo41") = "0" 'campo lleno
                    neweuo.Item("campo42") = "FALSE"
                    neweuo.Item("campo45") = "FALSE"
                    neweuo.Item("campo50") = "0.00"
                    neweuo.Item("campo51") = "0.00"
                    neweuo.Item("campo52") = "0" 'campo lleno
                    neweuo.Item("campo53") = "0.00" 'campo lleno
                    neweuo.Item("campo58") = "1" 'campo lleno
                    neweuo.Item("campo61") = "0" 'campo lleno
                    neweuo.Item("campo65") = "FALSE"
                    neweuo.Item("campo67") = "FALSE"
                    neweuo.Item("campo71") = "0"
                    neweuo.Item("campo73") = ""
                    neweuo.Item("campo74") = ""
                    neweuo.Item("campo76") = "FALSE"
                    neweuo.Item("campo77") = "0"
                    neweuo.Item("campo81") = "0.00"
                    neweuo.Item("campo85") = "0.00"
                    neweuo.Item("campo87") = "0" 'campo lleno
                    neweuo.Item("campo88") = "FALSE"
                    neweuo.Item("campo89") = "0" 'campo lleno
                    neweuo.Item("campo90") = ""
                    neweuo.Item("campo91") = "0"
                    neweuo.Item("campo92") = "0"
                    neweuo.Item("campo93") = "0"
                    neweuo.Item("campo94") = "FALSE"
                    neweuo.Item("campo96") = "0.00" 'campo lleno
                    neweuo.Item("campo98") = "0.00" 'campo lleno
                    neweuo.Item("campo99") = "0" 'campo lleno
                    neweuo.Item("campo101") = "FALSE"
                    neweuo.Item("campo104") = "FALSE"
                    neweuo.Item("campo106") = "0"

                    ' Second line for the same row. Its account is CUENTA_430 and both amount
                    ' columns stay "0.00". In this branch the 418 line comes first, while the
                    ' other two branches put the 430 line first.
                    Dim neweuo1 As DataRow = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add()
                    neweuo1.Item("campo1") = "1"
                    neweuo1.Item("campo2") = "20141003"
                    neweuo1.Item("campo3") = CUENTA_430
                    neweuo1.Item("campo4") = ""
                    neweuo1.Item("campo5") = "0.00"
                    neweuo1.Item("campo6") = "ASIENTO APERTURA"
                    neweuo1.Item("campo7") = "0.00"
                    neweuo1.Item("campo8") = "0"
                    neweuo1.Item("campo9") = "0.00"
                    neweuo1.Item("campo10") = "0"
                    neweuo1.Item("campo11") = "0.00"
                    neweuo1.Item("campo12") = ""
                    neweuo1.Item("campo16") = "0"
                    neweuo1.Item("campo17") = "0"
                    neweuo1.Item("campo18") = "0"
                    neweuo1.Item("campo19") = "0.000000" 'campo lleno
                    neweuo1.Item("campo20") = "0.00" 'campo lleno
                    neweuo1.Item("campo21") = "0.00" 'campo lleno
                    neweuo1.Item("campo23") = ""
                    neweuo1.Item("campo26") = "0.00"
                    neweuo1.Item("campo27") = "2"
                    neweuo1.Item("campo28") = "0.00"
                    neweuo1.Item("campo29") = "0.00" 'campo lleno
                    neweuo1.Item("campo30") = "0.00"
                    neweuo1.Item("campo31") = "FALSE"
                    neweuo1.Item("campo33") = ""
                    neweuo1.Item("campo34") = "0"
                    neweuo1.Item("campo35") = "0.00"
                    neweuo1.Item("campo36") = "0.00"
                    neweuo1.Item("campo37") = "FALSE"
                    neweuo1.Item("campo38") = ""
                    neweuo1.Item("campo39") = "E"
                    neweuo1.Item("campo40") = "FALSE"
                    neweuo1.Item("campo41") = "0" 'campo lleno
                    neweuo1.Item("campo42") = "FALSE"
                    neweuo1.Item("campo45") = "FALSE"
                    neweuo1.Item("campo50") = "0.00"
                    neweuo1.Item("campo51") = "0.00"
                    neweuo1.Item("campo52") = "0" 'campo lleno
                    neweuo1.Item("campo53") = "0.00" 'campo lleno
                    neweuo1.Item("campo58") = "1" 'campo lleno
                    neweuo1.Item("campo61") = "0" 'campo lleno
                    neweuo1.Item("campo65") = "FALSE"
                    neweuo1.Item("campo67") = "FALSE"
                    neweuo1.Item("campo71") = "0"
                    neweuo1.Item("campo73") = ""
                    neweuo1.Item("campo74") = ""
                    neweuo1.Item("campo76") = "FALSE"
                    neweuo1.Item("campo77") = "0"
                    neweuo1.Item("campo81") = "0.00"
                    neweuo1.Item("campo85") = "0.00"
                    neweuo1.Item("campo87") = "0" 'campo lleno
                    neweuo1.Item("campo88") = "FALSE"
                    neweuo1.Item("campo89") = "0" 'campo lleno
                    neweuo1.Item("campo90") = ""
                    neweuo1.Item("campo91") = "0"
                    neweuo1.Item("campo92") = "0"
                    neweuo1.Item("campo93") = "0"
                    neweuo1.Item("campo94") = "FALSE"
                    neweuo1.Item("campo96") = "0.00" 'campo lleno
                    neweuo1.Item("campo98") = "0.00" 'campo lleno
                    neweuo1.Item("campo99") = "0" 'campo lleno
                    neweuo1.Item("campo101") = "FALSE"
                    neweuo1.Item("campo104") = "FALSE"
                    neweuo1.Item("campo106") = "0"

                End If
                'SI IMPORTE <0
                If (vimporte < 0) Then

                    ' Negative amount. The 430 line comes first and carries the absolute amount in
                    ' campo28, the column opposite to the one a positive amount uses. No
                    ' COLEGIADOS update is made for negative amounts.
                    Dim neweuo As DataRow = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add()
                    neweuo.Item("campo1") = "1"
                    neweuo.Item("campo2") = "20141003"
                    neweuo.Item("campo3") = CUENTA_430
                    neweuo.Item("campo4") = ""
                    neweuo.Item("campo5") = "0.00"
                    neweuo.Item("campo6") = "ASIENTO APERTURA"
                    neweuo.Item("campo7") = "0.00"
                    neweuo.Item("campo8") = "0"
                    neweuo.Item("campo9") = "0.00"
                    neweuo.Item("campo10") = "0"
                    neweuo.Item("campo11") = "0.00"
                    neweuo.Item("campo12") = ""
                    neweuo.Item("campo16") = "0"
                    neweuo.Item("campo17") = "0"
                    neweuo.Item("campo18") = "0"
                    neweuo.Item("campo19") = "0.000000" 'campo lleno
                    neweuo.Item("campo20") = "0.00" 'campo lleno
                    neweuo.Item("campo21") = "0.00" 'campo lleno
                    neweuo.Item("campo23") = ""
                    neweuo.Item("campo26") = "0.00"
                    neweuo.Item("campo27") = "2"
                    ' Math.Abs drops the sign, so -45.2 is written as "45.20". The sign is
                    ' expressed by writing to campo28 instead of campo29.
                    neweuo.Item("campo28") = Replace(Format(Math.Abs(vimporte), "0.00"), ",", ".") 'campo lleno
                    neweuo.Item("campo29") = "0.00"
                    neweuo.Item("campo30") = "0.00"
                    neweuo.Item("campo31") = "FALSE"
                    neweuo.Item("campo33") = ""
                    neweuo.Item("campo34") = "0"
                    neweuo.Item("campo35") = "0.00"
                    neweuo.Item("campo36") = "0.00"
                    neweuo.Item("campo37") = "FALSE"
                    neweuo.Item("campo38") = ""
                    neweuo.Item("campo39") = "E"
                    neweuo.Item("campo40") = "FALSE"
                    neweuo.Item("campo41") = "0" 'campo lleno
                    neweuo.Item("campo42") = "FALSE"
                    neweuo.Item("campo45") = "FALSE"
                    neweuo.Item("campo50") = "0.00"
                    neweuo.Item("campo51") = "0.00"
                    neweuo.Item("campo52") = "0" 'campo lleno
                    neweuo.Item("campo53") = "0.00" 'campo lleno
                    neweuo.Item("campo58") = "1" 'campo lleno
                    neweuo.Item("campo61") = "0" 'campo lleno
                    neweuo.Item("campo65") = "FALSE"
                    neweuo.Item("campo67") = "FALSE"
                    neweuo.Item("campo71") = "0"
                    neweuo.Item("campo73") = ""
                    neweuo.Item("campo74") = ""
                    neweuo.Item("campo76") = "FALSE"
                    neweuo.Item("campo77") = "0"
                    neweuo.Item("campo81") = "0.00"
                    neweuo.Item("campo85") = "0.00"
                    neweuo.Item("campo87") = "0" 'campo lleno
                    neweuo.Item("campo88") = "FALSE"
                    neweuo.Item("campo89") = "0" 'campo lleno
                    neweuo.Item("campo90") = ""
                    neweuo.Item("campo91") = "0"
                    neweuo.Item("campo92") = "0"
                    neweuo.Item("campo93") = "0"
                    neweuo.Item("campo94") = "FALSE"
                    neweuo.Item("campo96") = "0.00" 'campo lleno
                    neweuo.Item("campo98") = "0.00" 'campo lleno
                    neweuo.Item("campo99") = "0" 'campo lleno
                    neweuo.Item("campo101") = "FALSE"
                    neweuo.Item("campo104") = "FALSE"
                    neweuo.Item("campo106") = "0"

                    ' The 418 line of a negative row has zeros in both amount columns.
                    Dim neweuo1 As DataRow = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add()
                    neweuo1.Item("campo1") = "1"
                    neweuo1.Item("campo2") = "20141003"
                    neweuo1.Item("campo3") = CUENTA_418
                    neweuo1.Item("campo4") = ""
                    neweuo1.Item("campo5") = "0.00"
                    neweuo1.Item("campo6") = "ASIENTO APERTURA"
                    neweuo1.Item("campo7") = "0.00"
                    neweuo1.Item("campo8") = "0"
                    neweuo1.Item("campo9") = "0.00"
                    neweuo1.Item("campo10") = "0"
                    neweuo1.Item("campo11") = "0.00"
                    neweuo1.Item("campo12") = ""
                    neweuo1.Item("campo16") = "0"
                    neweuo1.Item("campo17") = "0"
                    neweuo1.Item("campo18") = "0"
                    neweuo1.Item("campo19") = "0.000000" 'campo lleno
                    neweuo1.Item("campo20") = "0.00" 'campo lleno
                    neweuo1.Item("campo21") = "0.00" 'campo lleno
                    neweuo1.Item("campo23") = ""
                    neweuo1.Item("campo26") = "0.00"
                    neweuo1.Item("campo27") = "2"
                    neweuo1.Item("campo28") = "0.00"
                    neweuo1.Item("campo29") = "0.00" 'campo lleno
                    neweuo1.Item("campo30") = "0.00"
                    neweuo1.Item("campo31") = "FALSE"
                    neweuo1.Item("campo33") = ""
                    neweuo1.Item("campo34") = "0"
                    neweuo1.Item("campo35") = "0.00"
                    neweuo1.Item("campo36") = "0.00"
                    neweuo1.Item("campo37") = "FALSE"
                    neweuo1.Item("campo38") = ""
                    neweuo1.Item("campo39") = "E"
                    neweuo1.Item("campo40") = "FALSE"
                    neweuo1.Item("campo41") = "0" 'campo lleno
                    neweuo1.Item("campo42") = "FALSE"
                    neweuo1.Item("campo45") = "FALSE"
                    neweuo1.Item("campo50") = "0.00"
                    neweuo1.Item("campo51") = "0.00"
                    neweuo1.Item("campo52") = "0" 'campo lleno
                    neweuo1.Item("campo53") = "0.00" 'campo lleno
                    neweuo1.Item("campo58") = "1" 'campo lleno
                    neweuo1.Item("campo61") = "0" 'campo lleno
                    neweuo1.Item("campo65") = "FALSE"
                    neweuo1.Item("campo67") = "FALSE"
                    neweuo1.Item("campo71") = "0"
                    neweuo1.Item("campo73") = ""
                    neweuo1.Item("campo74") = ""
                    neweuo1.Item("campo76") = "FALSE"
                    neweuo1.Item("campo77") = "0"
                    neweuo1.Item("campo81") = "0.00"
                    neweuo1.Item("campo85") = "0.00"
                    neweuo1.Item("campo87") = "0" 'campo lleno
                    neweuo1.Item("campo88") = "FALSE"
                    neweuo1.Item("campo89") = "0" 'campo lleno
                    neweuo1.Item("campo90") = ""
                    neweuo1.Item("campo91") = "0"
                    neweuo1.Item("campo92") = "0"
                    neweuo1.Item("campo93") = "0"
                    neweuo1.Item("campo94") = "FALSE"
                    neweuo1.Item("campo96") = "0.00" 'campo lleno
                    neweuo1.Item("campo98") = "0.00" 'campo lleno
                    neweuo1.Item("campo99") = "0" 'campo lleno
                    neweuo1.Item("campo101") = "FALSE"
                    neweuo1.Item("campo104") = "FALSE"
                    neweuo1.Item("campo106") = "0"
                End If

                'SI IMPORTE =0
                If (vimporte = 0) Then

                    ' Zero amount, which also covers a null importe. Both lines are added with
                    ' zeros in both amount columns, 430 first. A NaN amount matches none of the
                    ' three tests, adds no lines, and still adds NaN to SumaCredito.
                    Dim neweuo As DataRow = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add()
                    neweuo.Item("campo1") = "1"
                    neweuo.Item("campo2") = "20141003"
                    neweuo.Item("campo3") = CUENTA_430
                    neweuo.Item("campo4") = ""
                    neweuo.Item("campo5") = "0.00"
                    neweuo.Item("campo6") = "ASIENTO APERTURA"
                    neweuo.Item("campo7") = "0.00"
                    neweuo.Item("campo8") = "0"
                    neweuo.Item("campo9") = "0.00"
                    neweuo.Item("campo10") = "0"
                    neweuo.Item("campo11") = "0.00"
                    neweuo.Item("campo12") = ""
                    neweuo.Item("campo16") = "0"
                    neweuo.Item("campo17") = "0"
                    neweuo.Item("campo18") = "0"
                    neweuo.Item("campo19") = "0.000000" 'campo lleno
                    neweuo.Item("campo20") = "0.00" 'campo lleno
                    neweuo.Item("campo21") = "0.00" 'campo lleno
                    neweuo.Item("campo23") = ""
                    neweuo.Item("campo26") = "0.00"
                    neweuo.Item("campo27") = "2"
                    neweuo.Item("campo28") = "0.00"
                    neweuo.Item("campo29") = "0.00" 'campo lleno
                    neweuo.Item("campo30") = "0.00"
                    neweuo.Item("campo31") = "FALSE"
                    neweuo.Item("campo33") = ""
                    neweuo.Item("campo34") = "0"
                    neweuo.Item("campo35") = "0.00"
                    neweuo.Item("campo36") = "0.00"
                    neweuo.Item("campo37") = "FALSE"
                    neweuo.Item("campo38") = ""
                    neweuo.Item("campo39") = "E"
                    neweuo.Item("campo40") = "FALSE"
                    neweuo.Item("campo41") = "0" 'campo lleno
                    neweuo.Item("campo42") = "FALSE"
                    neweuo.Item("campo45") = "FALSE"
                    neweuo.Item("campo50") = "0.00"
                    neweuo.Item("campo51") = "0.00"
                    neweuo.Item("campo52") = "0" 'campo lleno
                    neweuo.Item("campo53") = "0.00" 'campo lleno
                    neweuo.Item("campo58") = "1" 'campo lleno
                    neweuo.Item("campo61") = "0" 'campo lleno
                    neweuo.Item("campo65") = "FALSE"
                    neweuo.Item("campo67") = "FALSE"
                    neweuo.Item("campo71") = "0"
                    neweuo.Item("campo73") = ""
                    neweuo.Item("campo74") = ""
                    neweuo.Item("campo76") = "FALSE"
                    neweuo.Item("campo77") = "0"
                    neweuo.Item("campo81") = "0.00"
                    neweuo.Item("campo85") = "0.00"
                    neweuo.Item("campo87") = "0" 'campo lleno
                    neweuo.Item("campo88") = "FALSE"
                    neweuo.Item("campo89") = "0" 'campo lleno
                    neweuo.Item("campo90") = ""
                    neweuo.Item("campo91") = "0"
                    neweuo.Item("campo92") = "0"
                    neweuo.Item("campo93") = "0"
                    neweuo.Item("campo94") = "FALSE"
                    neweuo.Item("campo96") = "0.00" 'campo lleno
                    neweuo.Item("campo98") = "0.00" 'campo lleno
                    neweuo.Item("campo99") = "0" 'campo lleno
                    neweuo.Item("campo101") = "FALSE"
                    neweuo.Item("campo104") = "FALSE"
                    neweuo.Item("campo106") = "0"

                    Dim neweuo1 As DataRow = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add()
                    neweuo1.Item("campo1") = "1"
                    neweuo1.Item("campo2") = "20141003"
                    neweuo1.Item("campo3") = CUENTA_418
                    neweuo1.Item("campo4") = ""
                    neweuo1.Item("campo5") = "0.00"
                    neweuo1.Item("campo6") = "ASIENTO APERTURA"
                    neweuo1.Item("campo7") = "0.00"
                    neweuo1.Item("campo8") = "0"
                    neweuo1.Item("campo9") = "0.00"
                    neweuo1.Item("campo10") = "0"
                    neweuo1.Item("campo11") = "0.00"
                    neweuo1.Item("campo12") = ""
                    neweuo1.Item("campo16") = "0"
                    neweuo1.Item("campo17") = "0"
                    neweuo1.Item("campo18") = "0"
                    neweuo1.Item("campo19") = "0.000000" 'campo lleno
                    neweuo1.Item("campo20") = "0.00" 'campo lleno
                    neweuo1.Item("campo21") = "0.00" 'campo lleno
                    neweuo1.Item("campo23") = ""
                    neweuo1.Item("campo26") = "0.00"
                    neweuo1.Item("campo27") = "2"
                    neweuo1.Item("campo28") = "0.00"
                    neweuo1.Item("campo29") = "0.00" 'campo lleno
                    neweuo1.Item("campo30") = "0.00"
                    neweuo1.Item("campo31") = "FALSE"
                    neweuo1.Item("campo33") = ""
                    neweuo1.Item("campo34") = "0"
                    neweuo1.Item("campo35") = "0.00"
                    neweuo1.Item("campo36") = "0.00"
                    neweuo1.Item("campo37") = "FALSE"
                    neweuo1.Item("campo38") = ""
                    neweuo1.Item("campo39") = "E"
                    neweuo1.Item("campo40") = "FALSE"
                    neweuo1.Item("campo41") = "0" 'campo lleno
                    neweuo1.Item("campo42") = "FALSE"
                    neweuo1.Item("campo45") = "FALSE"
                    neweuo1.Item("campo50") = "0.00"
                    neweuo1.Item("campo51") = "0.00"
                    neweuo1.Item("campo52") = "0" 'campo lleno
                    neweuo1.Item("campo53") = "0.00" 'campo lleno
                    neweuo1.Item("campo58") = "1" 'campo lleno
                    neweuo1.Item("campo61") = "0" 'campo lleno
                    neweuo1.Item("campo65") = "FALSE"
                    neweuo1.Item("campo67") = "FALSE"
                    neweuo1.Item("campo71") = "0"
                    neweuo1.Item("campo73") = ""
                    neweuo1.Item("campo74") = ""
                    neweuo1.Item("campo76") = "FALSE"
                    neweuo1.Item("campo77") = "0"
                    neweuo1.Item("campo81") = "0.00"
                    neweuo1.Item("campo85") = "0.00"
                    neweuo1.Item("campo87") = "0" 'campo lleno
                    neweuo1.Item("campo88") = "FALSE"
                    neweuo1.Item("campo89") = "0" 'campo lleno
                    neweuo1.Item("campo90") = ""
                    neweuo1.Item("campo91") = "0"
                    neweuo1.Item("campo92") = "0"
                    neweuo1.Item("campo93") = "0"
                    neweuo1.Item("campo94") = "FALSE"
                    neweuo1.Item("campo96") = "0.00" 'campo lleno
                    neweuo1.Item("campo98") = "0.00" 'campo lleno
                    neweuo1.Item("campo99") = "0" 'campo lleno
                    neweuo1.Item("campo101") = "FALSE"
                    neweuo1.Item("campo104") = "FALSE"
                    neweuo1.Item("campo106") = "0"
                End If

                ' This is the signed sum, not the sum of absolute values, so positive and negative
                ' rows offset each other. Rows of 100 and -30 give 70.
                SumaCredito = SumaCredito + vimporte


            Next


            'Cuenta 4300000001 debe general.
            Dim neweuo2 As DataRow = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add()
            ' Closing line on the fixed account 4300000001. It is added once after the loop, even
            ' when no rows were read. A positive total goes to campo28, the opposite of where
            ' positive rows put their amounts. With rows 100 and -30, the 418 line gets campo29
            ' "100.00", the 430 line campo28 "30.00" and this line campo28 "70.00". campo28 and
            ' campo29 then both total 100.00.
            neweuo2.Item("campo1") = "1"
            neweuo2.Item("campo2") = "20141003"
            neweuo2.Item("campo3") = "4300000001"
            neweuo2.Item("campo4") = ""
            neweuo2.Item("campo5") = "0.00"
            neweuo2.Item("campo6") = "ASIENTO APERTURA"
            neweuo2.Item("campo7") = "0.00"
            neweuo2.Item("campo8") = "0"
            neweuo2.Item("campo9") = "0.00"
            neweuo2.Item("campo10") = "0"
            neweuo2.Item("campo11") = "0.00"
            neweuo2.Item("campo12") = ""
            neweuo2.Item("campo16") = "0"
            neweuo2.Item("campo17") = "0"
            neweuo2.Item("campo18") = "0"
            neweuo2.Item("campo19") = "0.000000" 'campo lleno
            neweuo2.Item("campo20") = "0.00" 'campo lleno
            neweuo2.Item("campo21") = "0.00" 'campo lleno
            neweuo2.Item("campo23") = ""
            neweuo2.Item("campo26") = "0.00"
            neweuo2.Item("campo27") = "2"
            ' For a finite sum exactly one of these three tests holds. For a NaN sum none does,
            ' and both amount columns keep their default.
            If (SumaCredito < 0) Then
                neweuo2.Item("campo28") = "0.00"
                neweuo2.Item("campo29") = Replace(Format(Math.Abs(SumaCredito), "0.00"), ",", ".")
            End If
            If (SumaCredito > 0) Then
                neweuo2.Item("campo28") = Replace(Format(Math.Abs(SumaCredito), "0.00"), ",", ".") 'campo lleno
                neweuo2.Item("campo29") = "0.00"
            End If
            If (SumaCredito = 0) Then
                neweuo2.Item("campo28") = "0.00"
                neweuo2.Item("campo29") = "0.00"
            End If
            ' From here on the closing line sets the same columns as the member lines, with the
            ' two differences noted below.
            neweuo2.Item("campo30") = "0.00"
            neweuo2.Item("campo31") = "FALSE"
            neweuo2.Item("campo33") = ""
            neweuo2.Item("campo34") = "0"
            neweuo2.Item("campo35") = "0.00"
            neweuo2.Item("campo36") = "0.00"
            neweuo2.Item("campo37") = "FALSE"
            neweuo2.Item("campo38") = ""
            ' Unlike the member lines, the closing line leaves campo39 empty instead of "E".
            neweuo2.Item("campo39") = ""
            neweuo2.Item("campo40") = "FALSE"
            neweuo2.Item("campo41") = "0" 'campo lleno
            neweuo2.Item("campo42") = "FALSE"
            neweuo2.Item("campo45") = "FALSE"
            neweuo2.Item("campo50") = "0.00"
            neweuo2.Item("campo51") = "0.00"
            neweuo2.Item("campo52") = "0" 'campo lleno
            neweuo2.Item("campo53") = "0.00" 'campo lleno
            neweuo2.Item("campo58") = "1" 'campo lleno
            neweuo2.Item("campo61") = "0" 'campo lleno
            neweuo2.Item("campo65") = "FALSE"
            neweuo2.Item("campo67") = "FALSE"
            ' campo68 and campo69 are set only on this closing line. The member lines leave them
            ' at the column default.
            neweuo2.Item("campo68") = "FALSE"
            neweuo2.Item("campo69") = "0.00"
            neweuo2.Item("campo71") = "0"
            neweuo2.Item("campo73") = ""
            neweuo2.Item("campo74") = ""
            neweuo2.Item("campo76") = "FALSE"
            neweuo2.Item("campo77") = "0"
            neweuo2.Item("campo81") = "0.00"
            neweuo2.Item("campo85") = "0.00"
            neweuo2.Item("campo87") = "0" 'campo lleno
            neweuo2.Item("campo88") = "FALSE"
            neweuo2.Item("campo89") = "0" 'campo lleno
            neweuo2.Item("campo90") = ""
            neweuo2.Item("campo91") = "0"
            neweuo2.Item("campo92") = "0"
            neweuo2.Item("campo93") = "0"
            neweuo2.Item("campo94") = "FALSE"
            neweuo2.Item("campo96") = "0.00" 'campo lleno
            neweuo2.Item("campo98") = "0.00" 'campo lleno
            neweuo2.Item("campo99") = "0" 'campo lleno
            neweuo2.Item("campo101") = "FALSE"
            neweuo2.Item("campo104") = "FALSE"
            neweuo2.Item("campo106") = "0"

            'METEMOS LOS DATOS EN EL CSV

            If contador <> 0 Then
                ' No export is attempted when the query returned no rows. The first argument, 106,
                ' equals the highest campo index assigned in this procedure.
                If GenerarCSV(106, G_HistoricosDiscos & "apertura.csv") Then
                    ' The label is shown only when GenerarCSV returns True. The table is emptied
                    ' in every case, so rows added by this run never reach a later run.
                    myDatasetGENERICO.Tables("TablaTemporal").Clear()
                    ' Shows the number of source rows, not the number of lines added. Each row
                    ' adds two lines and the run adds one closing line, so 3 rows give "
                    ' Correcto:3" and seven lines.
                    lblapertura.Text = " Correcto:" & contador
                    lblapertura.Visible = True
                    Refresh()
                End If
            Else
                ' Reached only when the query returned no rows, so the count shown is always 0.
                ' The closing line already added is removed by the Finally block.
                lblapertura.Text = " InCorrecto:" & contador
                lblapertura.Visible = True
                Refresh()
            End If

        Catch ex As Exception
            ' Any exception ends the run at the failing step, whether it comes from the SELECT, a
            ' value conversion, an UPDATE or the export. No rows after that point are processed.
            MsgBox(ex.Message)
            ' CUENTA_430 holds the last account built before the failure. If the query itself
            ' failed it is still Nothing, which joins as empty and leaves just "Incidencia-M1". If
            ' the first row failed before its account was built it is "430". If a later row failed
            ' there it is the previous member's account.
            AlmacenarERROR("Incidencia-M1" & CUENTA_430, ex.Message, "econ_Contabilidad - cmd_apertura_Click", False)
        Finally
            ' The Nothing checks keep the Finally block from throwing a second exception of its
            ' own. DataTableCollection returns Nothing for an unknown table name.
            If myDatasetGENERICO IsNot Nothing AndAlso myDatasetGENERICO.Tables("TablaTemporal") IsNot Nothing Then
                myDatasetGENERICO.Tables("TablaTemporal").Clear()
            End If
        End Try

    End Sub

    Private Sub SalirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalirToolStripMenuItem.Click
        ' Closes this form.
        Me.Close()
    End Sub
    Private Sub MigraciónSICAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MigraciónSICAToolStripMenuItem.Click
        ' Opens the migration form modally through its default instance. This form does not
        ' respond until that dialog is closed.
        econ_migrar_conta.ShowDialog()
    End Sub

    Private Sub MenuStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub
End Class

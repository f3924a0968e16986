' Generates the monthly membership-fee invoices. A stored query definition is read and run to get
' the members to bill. Each returned row becomes one invoice row and, when a usable account is
' present, one direct-debit collection row; both sets are built in memory and saved together in
' one transaction. A text log records the concept, every invoice left without collection and a
' closing summary, and is opened in Explorer at the end. The run date is kept in the Variables
' table so that a second run in the same month asks for confirmation; small helpers map the
' province to a two-digit code, check a school code and format dates.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.IO
Imports System.Data.SqlClient
Imports System.Web


Partial Module funcionesAgentes


    ''' <summary>
    ''' FormularioOrigen is late-bound and only its Cursor is used; the reset at the end sits after
    ''' the Try, so it runs even when the process fails.
    ''' </summary>
    Public Sub Facturas_Cuotas_Colegiales_VIEJA(ByVal FormularioOrigen)
        Dim query As String
        Dim cmd As New SqlCommand
        Dim DtmTraspaso As New DataTable
        Dim DtrTRaspaso As DataRow
        Dim consul_SELECT As String
        Dim consul_FROM As String
        Dim consul_WHERE As String
        Dim consul_ORDERBY As String
        Dim Esquery As String
        Dim Tipo As String
        Dim Vmodelo As Integer

        Dim C_consulta As String
        Dim concepto As String = ""
        Dim residuo As String = ""
        Dim fichero As String
        Dim Carpeta As String
        Dim residentes As Integer = 0
        Dim NoResidentes As Integer = 0
        Dim obj As New SqlCommand
        Dim numfact As Integer = 0
        Dim NumMinimo As Integer = 0
        Dim Num_maximo As Integer = 0
        Dim Sociedades As Integer = 0
        Dim Otros As Integer = 0
        Dim DtmCuotas As New DataTable
        Dim Conta_Facturas As Integer = 0
        Dim Importe_Total As Double = 0
        Dim Dsm_BufferFact As New DataSet
        Dim Dad_BufferFact As SqlDataAdapter
        Dim Dcb_factura As SqlCommandBuilder
        Dim dad_remesas As SqlDataAdapter
        Dim dcb_remesas As SqlCommandBuilder
        Dim Dsm_remesas As New DataSet
        Dim remesable As Boolean
        Dim cadenaerror As String
        Dim DtrFactura As DataRow
        Dim DtrRemesas As DataRow
        ' The invoice table name is the fixed prefix plus the server year, so each year's invoices
        ' go to a different table and numbering restarts with it.
        Dim SerieFactura As String = "RENSARO" & Year(G_FechaServidor_S)

        Try
            ' A failure here only shows a message and execution continues, so a locked log file
            ' will fail again later inside the second Try.
            Carpeta = G_HistoricosDiscos
            fichero = G_HistoricosDiscos & "Facturas_Cuotas_Colegiales.txt"

            If Not System.IO.Directory.Exists(Carpeta) Then
                System.IO.Directory.CreateDirectory(Carpeta)
            End If

            If System.IO.File.Exists(fichero) = True Then
                My.Computer.FileSystem.DeleteFile(fichero)
            End If

        Catch ex As Exception
            MsgBox("NO SE PUEDE SOBREESCRIBIR EL FICHERO: " & fichero & " CIERRELO SI LO TIENE ABIERTO")
        End Try


        Try
            ' The billing query is not fixed in code: its SELECT, FROM, WHERE and ORDER BY parts
            ' and a type are stored in a row named 'Traspaso Cuota Colegial'.
            Esquery = "Select * from AUX_BUSQUEDA_COLEGIADOS_SQL WHERE consulta_nombre = 'Traspaso Cuota Colegial'"
            cmd = New SqlCommand(Esquery, cn)
            DtmTraspaso.Load(cmd.ExecuteReader)
            If DtmTraspaso.Rows.Count > 0 Then
                ' If several rows share that name, the loop leaves the parts of the last one read.
                For Each DtrTRaspaso In DtmTraspaso.Rows
                    consul_SELECT = DtrTRaspaso("consulta_select")
                    consul_FROM = DtrTRaspaso("consulta_from")
                    consul_WHERE = DtrTRaspaso("consulta_where")
                    consul_ORDERBY = DtrTRaspaso("consulta_orderby")
                    Tipo = DtrTRaspaso("tipo")
                Next

                DtmTraspaso = Nothing
                cmd = Nothing
                Esquery = ""

                ' Empty WHERE or ORDER BY parts are left out, e.g. select "a,b", from "T", no
                ' where, order "a" gives "SELECT a,b FROM T ORDER BY a".
                C_consulta = "SELECT " & consul_SELECT & " FROM " & consul_FROM

                If consul_WHERE <> "" Then
                    C_consulta = C_consulta & " WHERE " & consul_WHERE
                End If


                If consul_ORDERBY <> "" Then
                    C_consulta = C_consulta & " ORDER BY " & consul_ORDERBY
                End If

                Esquery = "Select * from Variables WHERE VNombre = 'FechaUltimaCuotaColegial'"
                cmd = New SqlCommand

                DtmTraspaso = New DataTable
                Dim generarTraspaso As Boolean = False
                cmd = New SqlCommand(Esquery, cn)
                DtmTraspaso.Load(cmd.ExecuteReader)

                For Each DtrTRaspaso In DtmTraspaso.Rows
                    ' Only the month of the stored date is kept, so the year is not compared; with
                    ' no Variables row Vmodelo stays 0, which never equals a month, and generation
                    ' starts without asking.
                    Vmodelo = Month(DtrTRaspaso("VvalorF"))
                Next
                DtmTraspaso = Nothing
                cmd = Nothing
                Esquery = ""

                If Vmodelo <> Month(G_FechaServidor_S) Then
                    generarTraspaso = True
                Else
                    If MsgBox("Este mes ya se ha generado el traspaso de cuotas generales" & vbCrLf & "Si desea volver a generarlo pulse ACEPTAR" & vbCrLf & "En caso contrario pulse CANCELAR para salir", vbOKCancel, "ADVERTENCIA") = vbOK Then
                        generarTraspaso = True
                    End If
                End If

                If generarTraspaso = True Then

                    ' Cancelling the prompt returns an empty string, and a blank concept skips the
                    ' whole generation without touching the log or the database.
                    concepto = InputBox("Concepto a utilizar en todas las cuotas", "Cuotas Colegiales", "CUOTA COLEGIAL MES DE " & F_mes(Month(G_FechaServidor_S)))
                    ' Only N or NO, in any case, excludes the invoices from model 347; any other
                    ' answer, blank included, includes them.
                    residuo = InputBox("Incluir en modelo 347? Escribir S o N", "Cuotas Colegiales Mod. 347", "S")

                    If Trim(concepto) <> "" Then


                        ' hacer cursor poner

                        FormularioOrigen.Cursor = Cursors.WaitCursor

                        ' The log is started with OpenMode.Output and every later write uses
                        ' Append, so each run begins a new log whose first line is the concept.
                        NuevLineaDC(fichero, concepto & vbCrLf, OpenMode.Output)

                        Esquery = "Select max(NUMFACT) from " & SerieFactura
                        cmd = New SqlCommand
                        DtmTraspaso = New DataTable
                        obj = New SqlCommand
                        DtmCuotas = New DataTable
                        Dsm_BufferFact = New DataSet
                        Dsm_remesas = New DataSet
                        ' These values hold when the invoice table is empty, because MAX returns
                        ' NULL; otherwise numbering continues after the maximum, e.g. max 57 gives
                        ' a first invoice 58.
                        NumMinimo = 1
                        Num_maximo = 1
                        numfact = 1
                        Conta_Facturas = 0
                        Importe_Total = 0

                        cmd = New SqlCommand(Esquery, cn)
                        DtmTraspaso.Load(cmd.ExecuteReader)

                        For Each DtrTRaspaso In DtmTraspaso.Rows
                            If Not IsDBNull(DtrTRaspaso(0)) Then
                                numfact = DtrTRaspaso(0) + 1
                                NumMinimo = numfact
                            End If

                        Next
                        DtmTraspaso = Nothing
                        cmd = Nothing
                        Esquery = ""

                        ' FORMO LA FACTURACION A GRABAR PARA LUEGO


                        obj = New SqlCommand(C_consulta, cn)
                        DtmCuotas.Load(obj.ExecuteReader)


                        ' Si todo es correcto, voy a por el siguiente codigo de factura


                        Dad_BufferFact = New SqlDataAdapter("Select * from " & SerieFactura & " WHERE 0>1", cn)
                        Dad_BufferFact.Fill(Dsm_BufferFact, SerieFactura)
                        Dcb_factura = New SqlCommandBuilder(Dad_BufferFact)
                        Dad_BufferFact.InsertCommand = Dcb_factura.GetInsertCommand
                        dad_remesas = New SqlDataAdapter("Select * from Remesas WHERE 0>1", cn)
                        dad_remesas.Fill(Dsm_remesas, "Remesas")
                        dcb_remesas = New SqlCommandBuilder(dad_remesas)
                        dad_remesas.InsertCommand = dcb_remesas.GetInsertCommand

                        For Each DtrTRaspaso In DtmCuotas.Rows

                            DtrFactura = Dsm_BufferFact.Tables(SerieFactura).Rows.Add
                            DtrFactura("NumFact") = numfact
                            DtrFactura("CodColegiado") = DtrTRaspaso("ccolegiado")
                            DtrFactura("Concepto") = concepto
                            ' Formatting to two decimals and converting back rounds the fee to
                            ' cents, e.g. 35.456 is stored as 35.46.
                            DtrFactura("Importe") = CDbl(Format(DtrTRaspaso("Cuota_Colegial"), "####0.00"))
                            DtrFactura("Fecha") = G_FechaServidor_S
                            DtrFactura("FVCformapago") = "Pendiente"
                            DtrFactura("RemesaElectronica") = 0
                            remesable = False
                            ' Each invoice starts as pending and not debitable; only a non-null
                            ' Cuenta_Cargos of exactly 24 characters switches it to a bank charge.
                            cadenaerror = "CUENTA IBAN INCORRECTA"

                            If Not IsDBNull(DtrTRaspaso("Cuenta_Cargos")) Then
                                If Len(DtrTRaspaso("Cuenta_Cargos")) = 24 Then
                                    DtrFactura("FVCformapago") = "Cargo en cuenta: " & DtrTRaspaso("Cuenta_Cargos")
                                    DtrFactura("RemesaElectronica") = 1
                                    remesable = True
                                    cadenaerror = ""
                                End If
                            End If


                            ' NOREMESAR is checked after the account, so it overrides a valid
                            ' account and puts the invoice back to pending with its own reason.
                            If Not IsDBNull(DtrTRaspaso("NOREMESAR")) Then
                                If DtrTRaspaso("NOREMESAR") Then
                                    DtrFactura("FVCformapago") = "Pendiente"
                                    DtrFactura("RemesaElectronica") = 0
                                    remesable = False
                                    cadenaerror = "Tiene activado en su ficha NO REMESAR"
                                End If
                            End If

                            DtrFactura("Pagado") = False
                            DtrFactura("FVCcuentaContable") = G_contaCuotaColegial
                            ' For a college with prefix GR, each row runs one extra query, and
                            ' members whose sociedad value comes back as "True" get the fixed
                            ' ledger account instead of G_contaCuotaColegial.
                            If G_ProvinciaColegio_Prefijo = "GR" Then
                                If LanzarSQL_String("select sociedad from colegiados where ccolegiado=" & DtrTRaspaso("ccolegiado"), "cn") = "True" Then
                                    DtrFactura("FVCcuentaContable") = "7200000200"
                                End If
                            End If
                            DtrFactura("iva") = 0
                            DtrFactura("NumContrato") = 0
                            DtrFactura("Irpf") = 0
                            DtrFactura("FVCPCclave") = 0
                            DtrFactura("FVCcontabilizada") = False
                            DtrFactura("FVCCliente") = 0
                            DtrFactura("FVCSubcuenta") = 0
                            DtrFactura("FVCAbono") = False
                            DtrFactura("FVCDirectaconMusaat") = 0
                            ' Only the "C(year)-" prefix is stored here; the collection concept
                            ' below appends the invoice number and "/1" to the same prefix.
                            DtrFactura("NumFactcompleto") = "C(" & Year(G_FechaServidor_S) & ")-"
                            DtrFactura("RefContabilidad") = "C"
                            If UCase(residuo) = "N" Or UCase(residuo) = "NO" Then
                                DtrFactura("incluir347") = False
                            Else
                                DtrFactura("incluir347") = True
                            End If

                            ' The collection row is tied to its invoice through RclaveFactura,
                            ' which takes numfact before it is incremented for the next member.
                            If remesable = True Then
                                DtrRemesas = Dsm_remesas.Tables("Remesas").Rows.Add
                                DtrRemesas("RclaveFactura") = numfact
                                DtrRemesas("RtipoOrigen") = "COBRO"
                                If UCase(G_ProvinciaColegio) = "GRANADA" Then
                                    DtrRemesas("Rimporte") = CDbl(Format(DtrFactura("Importe") + (DtrFactura("Importe") * 0) / 100, "####0.00"))
                                Else
                                    DtrRemesas("Rimporte") = DtrFactura("Importe")
                                End If

                                DtrRemesas("Rorigen") = DtrTRaspaso("ccolegiado")
                                DtrRemesas("Rorigenoficial") = DtrTRaspaso("Codigo")
                                DtrRemesas("Rfechacreacion") = G_FechaServidor_S
                                DtrRemesas("rlinea") = SerieFactura
                                DtrRemesas("rformapago") = "Cargo Cuenta Bancaria"
                                DtrRemesas("rremesaelectronica") = 1
                                DtrRemesas("rnumremesa") = 0
                                DtrRemesas("rnum_vencimiento") = 1
                                DtrRemesas("abono") = 0
                                DtrRemesas("rpagado") = 0
                                DtrRemesas("rcuentasalida") = "COLEGIO1"
                                DtrRemesas("rconcepto1") = "C(" & Year(G_FechaServidor_S) & ")-" & numfact & "/1 " & concepto
                                DtrRemesas("Rcobrocontabilizado") = 0
                                DtrRemesas("RPendiente") = False
                                DtrRemesas("Rconceptos") = 0
                                DtrRemesas("RDevolucionPendiente") = False
                                DtrRemesas("Rcliente") = 0
                            Else
                                ' Invoices without collection are still created and counted; this
                                ' log line, with the reason left in cadenaerror, is their only
                                ' trace in the report.
                                NuevLineaDC(fichero, "Fact. " & numfact & " sin COBRO, " & cadenaerror & " Colegiado: " & DtrTRaspaso("Codigo") & " - " & DtrTRaspaso("Nombre"), OpenMode.Append)

                            End If

                            ' The total and counters cover every invoice, debited or not.
                            Importe_Total = Importe_Total + DtrFactura("Importe")
                            numfact = numfact + 1
                            Conta_Facturas = Conta_Facturas + 1

                            ' Rows with a null tipo are not counted in any category, so the four
                            ' category counters can add up to less than Conta_Facturas.
                            If Not IsDBNull(DtrTRaspaso("tipo")) Then

                                Select Case UCase(DtrTRaspaso("tipo"))
                                    Case "RESIDENTE"
                                        residentes = residentes + 1

                                    Case "NO RESIDENTE"
                                        NoResidentes = NoResidentes + 1

                                    Case "SOCIEDAD", "SOCIEDADES"
                                        Sociedades = Sociedades + 1

                                    Case Else
                                        Otros = Otros + 1
                                End Select
                            End If


                        Next

                        ' Nothing reaches the database before this call; if it throws, the outer
                        ' Catch reports the error and the run date in Variables is left unchanged.
                        GuardarFacturasYRemesas(Dad_BufferFact, Dsm_BufferFact, SerieFactura, dad_remesas, Dsm_remesas)
                        ' With no billed rows this gives NumMinimo minus one, so the summary then
                        ' shows a last number below the first and zero invoices.
                        Num_maximo = numfact - 1
                        DtmCuotas = Nothing
                        obj = Nothing
                        Esquery = ""

                        NuevLineaDC(fichero, vbCrLf & "----------------RESUMEN-----------------" & vbCrLf _
                                      & "Nº Primera Factura " & NumMinimo & vbCrLf _
                                      & "Nº Ultima Factura " & Num_maximo & vbCrLf _
                                      & "Se traspasaron " & Conta_Facturas & " facturas. " & vbCrLf & "Con un total de " & Importe_Total & " €.", OpenMode.Append)
                        NuevLineaDC(fichero, vbCrLf & "----------------------------------------" & vbCrLf _
                                       & "RESIDENTES: " & residentes & vbCrLf _
                                       & "NO RESIDENTES: " & NoResidentes & vbCrLf _
                                       & "SOCIEDADES: " & Sociedades & vbCrLf _
                                       & "OTROS: " & Otros, OpenMode.Append)

                        ' The run date is saved only after the invoices are stored, and it is what
                        ' the same-month check above reads on the next run.
                        LanzarSQL("UPDATE Variables SET VvalorF ='" & G_FechaServidor_S & "' WHERE VNombre = 'FechaUltimaCuotaColegial'", "cn")

                        System.Diagnostics.Process.Start("explorer.exe", fichero)

                    End If

                Else

                End If
            Else
                ' Without the stored query nothing is generated and no log content is written.
                MsgBox("Es necesaria la consulta Traspaso Cuota Colegial. Consulte al administrador", MsgBoxStyle.Information, "ERROR")
            End If
            DtmTraspaso = Nothing
            cmd = Nothing


        Catch ex As Exception
            MsgBox("Incidencia encontrada no se pudo continuar con el Traspaso Cuota Colegial. Consulte al administrador.")
            ' The stored error text carries a fixed code and description together with the
            ' exception message.
            AlmacenarERROR("Incidencia-422", ex.Message, "Procesar disco fomento Inicio Obra", False)
        End Try
        FormularioOrigen.Cursor = Cursors.Default
    End Sub



    ''' <summary>
    ''' Inserts the invoices, then the collection entries that refer to them, in one transaction, so a
    ''' failure in either Update stores neither.
    ''' </summary>
    Public Sub GuardarFacturasYRemesas(ByVal DadFacturas As SqlDataAdapter, ByVal DsFacturas As DataSet, ByVal TablaFacturas As String, ByVal DadRemesas As SqlDataAdapter, ByVal DsRemesas As DataSet)
        ' BeginTransaction needs cn to be open, and the transaction belongs to that shared
        ' connection.
        Dim TransFact As SqlTransaction = cn.BeginTransaction()
        Try
            ' Every command that runs on cn while the local transaction is pending must be
            ' enlisted in it; otherwise ADO.NET throws when the command executes.
            DadFacturas.SelectCommand.Transaction = TransFact
            DadFacturas.InsertCommand.Transaction = TransFact
            DadRemesas.SelectCommand.Transaction = TransFact
            DadRemesas.InsertCommand.Transaction = TransFact
            ' Invoices are inserted before the collections that reference their numbers.
            DadFacturas.Update(DsFacturas, TablaFacturas)
            DadRemesas.Update(DsRemesas, "Remesas")
            TransFact.Commit()
        Catch
            TransFact.Rollback()
            ' The exception is rethrown after the rollback so the caller's Catch can report it.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Returns a two-digit code for the college province, compared after UCase; for any province
    ''' not listed it falls back to the first two characters of G_CPColegio.
    ''' </summary>
    Public Function F_CodigoColegio() As String
        Select Case UCase(G_ProvinciaColegio)
            Case "CORUÑA", "A CORUÑA", "LA CORUÑA"
                Return "01"

            Case "alava", "ALAVA"
                Return "05"

            Case "Ciudad Real", "CIUDAD REAL" 'NO TENEMOS AVISO
                Return "16"

            Case "Cuenca", "CUENCA" 'NO TENEMOS AVISO
                Return "18"

            Case "Albacete", "ALBACETE" 'NO TENEMOS AVISO
                Return "02"

            Case "HUESCA"
                Return "26"

            Case "GRANADA"
                Return "22"

            Case "NAVARRA"
                Return "39"

            Case "BURGOS"
                Return "11"

            Case "BADAJOZ"
                Return "08"

            Case "ALICANTE"
                Return "03"

            Case "LEON", "LEÓN"
                Return "31"
            Case "CACERES", "CÁCERES"
                Return "12"


            Case "TENERIFE"
                Return "48"

            Case "ASTURIAS"
                Return "06"

            Case "CORDOBA"
                Return "17"
            Case "LA RIOJA"
                Return "29"

            Case "BALEARES"
                Return "27"

            Case Else
                ' Example: a G_CPColegio of "41001" returns "41".
                Return Left(G_CPColegio, 2)

        End Select
    End Function

    ''' <summary>
    ''' Returns the first three characters of CODIGO, trimmed, when they are numeric and at most 31,
    ''' and "00" otherwise; e.g. "07 X" gives "07", "045..." gives "00" because 45 exceeds 31, and
    ''' "12A" gives "00" because it is not numeric.
    ''' </summary>
    Public Function validar_Cod_Escuela(ByVal CODIGO As String) As String
        Dim cod_escuela_valor As String = "00"
        Dim cod_escuela As String

        ' Mid returns fewer characters for a short CODIGO, and an empty string when CODIGO is
        ' empty, which then keeps the "00" default.
        cod_escuela = Mid(CODIGO, 1, 3)

        If cod_escuela <> "" Then
            If IsNumeric(cod_escuela) Then

                cod_escuela = Trim(cod_escuela)

                ' The string is compared to 31 as a number, so "031" passes and is returned with
                ' its three characters.
                If cod_escuela <= 31 Then
                    cod_escuela_valor = cod_escuela
                End If

            End If
        End If

        Return cod_escuela_valor
    End Function


    ''' <summary>
    ''' Turns a parseable date string into year-month-day with dashes and two-digit month and day,
    ''' dropping any time part; text that IsDate rejects returns the literal "Error", so callers
    ''' must check for it.
    ''' </summary>
    Public Function Funcion_XsdDateTime(ByVal fecha_Origen As String) As String

        Dim fecha As DateTime
        Dim Str_dia As String
        Dim Str_mes As String

        ' IsDate and CDate read the string with the current culture settings, so the same text can
        ' give a different day and month on another regional setup.
        If IsDate(fecha_Origen) Then
            fecha = CDate(fecha_Origen)
            ' The day is taken from the date's day component.
            Str_dia = fecha.Day

            ' Pads to two digits, e.g. day 5 becomes "05"; the month gets the same padding below.
            If Len(Str_dia) < 2 Then
                Str_dia = "0" & Str_dia
            End If

            Str_mes = Month(fecha)
            If Len(Str_mes) < 2 Then
                Str_mes = "0" & Str_mes
            End If

            Return Year(fecha) & "-" & Str_mes & "-" & Str_dia
        End If

        Return "Error"

    End Function


End Module

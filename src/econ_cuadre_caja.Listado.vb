Imports System.Data.SqlClient
Imports System.Math

Partial Public Class econ_cuadre_caja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the "cuadre_caja" sheet of a copy of the report template in sections. These are
    ''' invoiced collections, collections without invoice, cash outflows and a summary of entries,
    ''' outflows and balance. The TE province also gets a bank sheet. Every row is written at
    ''' NIncial + 10, so the first data row is 11. Each section moves NIncial past its header, lines
    ''' and total.
    ''' </summary>
    Private Sub imprimirlistado()
        ' The wait cursor is set back to the default both after the sheets are filled and in the
        ' catch, so every exit from the Try returns the normal cursor.
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        ' The workbook is built from a copy of the template, not from the template itself. This
        ' call runs before the Try, so an exception from it is not handled by this method's catch.
        Dim lcxlsx As String = funcionesGenerales.CopiaPlantilla(variables.G_PathReportsNET & "cuadre_caja.xls", "xls")
        ' Starting as Nothing means the catch hands CerrarExcel a Nothing value if the failure
        ' comes before Excel is created.
        Dim xapp As Object = Nothing

        Try


            Dim lisSQL As String
            Dim DbLinea As DataTable
            Dim cmSQL As SqlCommand

            Dim fechaincioDate, fechafinDate As Date
            ' NIncial is the single row cursor for the whole listing. Every cell write adds 10 to
            ' it, and each section advances it past its own rows before the next section starts.
            Dim NIncial As Integer
            ' sumarimp and sumarimpSinRedondeo hold the rounded and unrounded invoiced sums.
            ' sumarimpCardex holds one rounded outflow and sumarimpAbonosCardex the outflow total.
            ' Totalcuentas holds the entries and totalsaldocaja the balance.
            Dim Totalcuentas, sumarimp, sumarimpSinRedondeo, sumarimpCardex, sumarimpAbonosCardex, totalsaldocaja As Double


            DbLinea = New DataTable

            Totalcuentas = 0.0
            ' The outflow total has to start at zero because the outflow loop only ever adds to
            ' it.
            sumarimpAbonosCardex = 0.0
            totalsaldocaja = 0.0

            ' Excel is created by its ProgID and used late-bound through Object, so every member
            ' call that follows is resolved at run time and needs Excel installed on the machine.
            xapp = CreateObject("Excel.Application")
            Dim libro As Object
            ' Passing the copied file to Workbooks.Add creates a new workbook based on it, and
            ' that workbook becomes the active one.
            libro = xapp.Workbooks.add(lcxlsx)
            Dim hoja As Object
            ' The template must contain a sheet named cuadre_caja, or this lookup throws and the
            ' catch handles it.
            hoja = xapp.Worksheets("cuadre_caja")
            xapp.Visible = False
            ' Both date boxes must hold dd/MM/yyyy. Any other text makes ParseExact throw, and the
            ' catch then reports it as a file that cannot be opened.
            fechaincioDate = DateTime.ParseExact(finicio.Text, "dd/MM/yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            ' The end date is parsed to midnight with no time of day, and that midnight value is
            ' the upper bound in every query below.
            fechafinDate = DateTime.ParseExact(ffin.Text, "dd/MM/yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            ' Row 4 holds the entity in column 2 and the delegation label in column 3. Rows 5 and
            ' 6 hold the start and end dates in column 2. The bank sheet writes the same header
            ' cells.
            hoja.Cells(4, 2) = cmbEmpresa.Text

            Dim stringdelegacion As String = ""
            ' Delegation names are only known for TE. Elsewhere the header shows "DELEGACIÓN: "
            ' with nothing after it.
            If variables.G_ProvinciaColegio_Prefijo = "TE" Then

                ' Only the codes 01 to 04 get an island name. Any other text, including an empty
                ' box or a code without its leading zero, shows SIN ASIGNAR. The same raw box text
                ' also filters rows later on.
                Select Case txtdelegacion.Text

                    Case "01"

                        stringdelegacion = "TENERIFE"
                    Case "02"

                        stringdelegacion = "LA PALMA"
                    Case "03"

                        stringdelegacion = "LA GOMERA"
                    Case "04"

                        stringdelegacion = "EL HIERRO"
                    Case Else

                        stringdelegacion = "SIN ASIGNAR"

                End Select

            End If
            hoja.Cells(4, 3) = "DELEGACIÓN: " & stringdelegacion


            ' The parsed Date values, not the box text, go into the cells, so Excel receives dates
            ' rather than strings.
            hoja.Cells(5, 2) = fechaincioDate
            hoja.Cells(6, 2) = fechafinDate


            ' The entity chosen in the combo decides the account: COAAT reads COLEGIO1, AGENCIA
            ' COLEGIO2 and FUNDACIÓN COLEGIO3. The combo text must match one of these three
            ' exactly. The TE text replaces the general one when the province prefix is TE.
            If Me.cmbEmpresa.Text = "COAAT" Then
                ' The dates go into the text through VB's default Date-to-string conversion, so
                ' the server must read that text as a date. Both bounds are inclusive. The query
                ' keeps paid cash-type rows of account COLEGIO1 that are not COBRO3 and not
                ' cancelled, sorted by payment form.
                lisSQL = "SELECT  * FROM REMESAS WHERE RPAGADO=1  AND RFECHAPAGO >='" & fechaincioDate & "' AND RFECHAPAGO<='" & fechafinDate & "' and (rformapago='Caja' or rformapago='Caja La Palma' or rformapago='Caja Gijón' or rformapago='Talón' or rformapago='TPV Físico') and rcuentasalida='COLEGIO1' and rtipoorigen<>'COBRO3' and (anulado=0 OR ANULADO IS NULL) order by rformapago"

                If variables.G_ProvinciaColegio_Prefijo = "TE" Then
                    ' For the TE province the invoiced query filters on the creation date instead
                    ' of the payment date. It accepts any payment form containing "Caja", plus
                    ' Talón and Cheque. It carries no rtipoorigen condition.
                    lisSQL = "SELECT  * FROM REMESAS WHERE RPAGADO=1  AND rfechacreacion >='" & fechaincioDate & "' AND RFECHACREACION<='" & fechafinDate & "' and (rformapago like '%Caja%' or rformapago='Talón' or rformapago='Cheque' ) and rcuentasalida='COLEGIO1'and (anulado=0 OR ANULADO IS NULL) order by rformapago"

                End If


            End If


            ' The three entity tests are separate Ifs. Because the texts differ, at most one of
            ' them assigns lisSQL. With none assigned, the command has no text, execution fails
            ' and control goes to the catch.
            If Me.cmbEmpresa.Text = "AGENCIA" Then
                lisSQL = "SELECT  * FROM REMESAS WHERE RPAGADO=1  AND RFECHAPAGO >='" & fechaincioDate & "' AND RFECHAPAGO<='" & fechafinDate & "' and (rformapago='Caja' or rformapago='Caja La Palma' or rformapago='Caja Gijón' or rformapago='Talón' or rformapago='TPV Físico') and rcuentasalida='COLEGIO2' and  rtipoorigen<>'COBRO3' and (anulado=0 OR ANULADO IS NULL) order by rformapago"
                If variables.G_ProvinciaColegio_Prefijo = "TE" Then
                    lisSQL = "SELECT  * FROM REMESAS WHERE RPAGADO=1  AND RFECHACREACION >='" & fechaincioDate & "' AND RFECHACREACION<='" & fechafinDate & "' and (rformapago like '%Caja%' or rformapago='Talón' or rformapago='Cheque') and rcuentasalida='COLEGIO2'and (anulado=0 OR ANULADO IS NULL) order by rformapago"

                End If

            End If

            ' FUNDACIÓN reads account COLEGIO3 with the same conditions as the other two entities.
            If Me.cmbEmpresa.Text = "FUNDACIÓN" Then
                lisSQL = "SELECT  * FROM REMESAS WHERE RPAGADO=1  AND RFECHAPAGO >='" & fechaincioDate & "' AND RFECHAPAGO<='" & fechafinDate & "' and (rformapago='Caja' or rformapago='Caja La Palma' or rformapago='Caja Gijón' or rformapago='Talón' or rformapago='TPV Físico') and rcuentasalida='COLEGIO3' and  rtipoorigen<>'COBRO3' and (anulado=0 OR ANULADO IS NULL) order by rformapago"
                If variables.G_ProvinciaColegio_Prefijo = "TE" Then
                    lisSQL = "SELECT  * FROM REMESAS WHERE RPAGADO=1  AND RFECHACREACION >='" & fechaincioDate & "' AND RFECHACREACION<='" & fechafinDate & "' and (rformapago like '%Caja%' or rformapago='Talón' or rformapago='Cheque') and rcuentasalida='COLEGIO3'and (anulado=0 OR ANULADO IS NULL) order by rformapago"

                End If

            End If

            ' Both invoiced sums restart at zero here. They are reset again before the bank sheet,
            ' so its totals carry no cash amounts.
            sumarimp = 0.0
            sumarimpSinRedondeo = 0.0
            ' cn is the form's connection and must already be open, since ExecuteReader fails on a
            ' closed connection.
            cmSQL = New SqlCommand(lisSQL, cn)
            ' A new table is made before each Load, so rows from an earlier query never mix with
            ' this one.
            DbLinea = New DataTable
            ' Load reads every row of the result into the table before the loop starts, so the
            ' loop works on that in-memory copy.
            DbLinea.Load(cmSQL.ExecuteReader)
            DbLinea.TableName = "TABLALECTURA"
            Dim sql As String = ""
            Dim delegacionlinea As String

            ' sumarconimportefacturas holds one line's signed amount and sumarconimporte2facturas
            ' its rounded value. lcnumfacturas receives the invoice number text.
            ' sumarconimporteCardex collects the non-invoiced total that later feeds ENTRADAS.
            Dim sumarconimportefacturas As Double = 0.0
            Dim sumarconimporte2facturas As Double = 0.0
            Dim lcnumfacturas As Object
            Dim sumarconimporteCardex As Double = 0.0


            NIncial = 1
            ' With no rows nothing is written for this section, not even a total, and NIncial
            ' stays at 1.
            If DbLinea.Rows.Count > 0 Then
                ' For each remittance row there is one department lookup. A row that matches the
                ' delegation adds up to three more lookups: one for the invoice number, then
                ' either one for the member name or two for the client's dni and name.
                For Each item As DataRow In DbLinea.Rows

                    sql = ""
                    delegacionlinea = ""


                    ' The delegation of an invoiced collection is not stored on the remittance. It
                    ' is read from the department of its invoice line, in the table named by
                    ' rlinea, matched on the invoice key. A "NULL" text from the lookup is mapped
                    ' to "0", so lines without a department only appear when the delegation box
                    ' holds "0".
                    sql = "select departamento from " & NombreTablaSQL(item("rlinea")) & " where numfact=" & item("rclavefactura") & " and importe<>0"
                    ' The lookup takes the SQL text and the connection name "cn". Whatever text it
                    ' returns is compared as it stands with the delegation box.
                    delegacionlinea = funcionesGenerales.LanzarSQL_String(sql, "cn")
                    If delegacionlinea = "NULL" Then delegacionlinea = "0"

                    ' The comparison is on the exact text, so "1" and "01" do not match. Rows from
                    ' other delegations are skipped without advancing NIncial, so the listed rows
                    ' stay contiguous with no gaps.
                    If delegacionlinea = txtdelegacion.Text Then


                        ' The same table and key as the department lookup, so the invoice number
                        ' comes from the same non-zero invoice line.
                        sql = "select numfactcompleto from " & NombreTablaSQL(item("rlinea")) & " where numfact=" & item("rclavefactura") & " and importe<>0"
                        lcnumfacturas = funcionesGenerales.LanzarSQL_String(sql, "cn")
                        ' An rorigenoficial of "0" means the payer is not a member. The NIF and
                        ' name then come from the clients table by rcliente.
                        If item("rorigenoficial") <> "0" Then

                            ' Columns 2 and 3 hold the payer: the official member number and the
                            ' member name found by it. LiteralSQL doubles any quote in the number.
                            hoja.Cells(NIncial + 10, 2) = item("rorigenoficial")
                            hoja.Cells(NIncial + 10, 3) = funcionesGenerales.LanzarSQL_String("select nombre from colegiados where ccolegiadooficial='" & LiteralSQL(item("rorigenoficial")) & "'", "cn")

                        Else

                            ' rcliente goes into the text without quotes. Two separate lookups
                            ' fetch the client's dni for column 2 and the name for column 3.
                            hoja.Cells(NIncial + 10, 2) = funcionesGenerales.LanzarSQL_String("Select dni from clientes where ccliente=" & item("rcliente"), "cn")
                            hoja.Cells(NIncial + 10, 3) = funcionesGenerales.LanzarSQL_String("Select nombre from clientes where ccliente=" & item("rcliente"), "cn")

                        End If

                        ' The raw amount is taken before the credit-note test. Assigning it to a
                        ' Double converts the column value.
                        sumarconimportefacturas = item("rimporte")
                        ' The invoice column shows the full invoice number text followed directly
                        ' by the invoice key.
                        hoja.Cells(NIncial + 10, 1) = lcnumfacturas & item("rclavefactura")
                        ' Column 8 repeats the payment form, which is also the sort key, so listed
                        ' rows appear grouped by form.
                        hoja.Cells(NIncial + 10, 8) = item("rformapago")
                        ' A null payment date leaves column 5 empty, while the row is still
                        ' written and counted.
                        If Not IsDBNull(item("rfechapago")) Then hoja.Cells(NIncial + 10, 5) = item("rfechapago")

                        ' Credit notes (ABONO) are negated before rounding and summing, so they
                        ' reduce both totals. Collections without an invoice further down are
                        ' never negated.
                        If item("ABONO") = True Then

                            sumarconimportefacturas = sumarconimportefacturas * -1

                        End If
                        ' Column 4 keeps the unrounded amount and column 7 the amount rounded to
                        ' cents with banker's rounding. The two totals are summed separately and
                        ' can differ by a few cents. Example: 10.125 rounds to 10.12, and a credit
                        ' note of 10.125 gives -10.125 in column 4 and -10.12 in column 7.
                        sumarconimporte2facturas = Math.Round(sumarconimportefacturas, 2, MidpointRounding.ToEven)

                        ' The rounded line amounts are added here, and this sum feeds ENTRADAS.
                        ' Example: lines of 10.125 and 5.005 add 10.12 + 5.00 = 15.12.
                        sumarimp = sumarimp + sumarconimporte2facturas

                        ' The same two lines add about 15.13 here, one cent more than the rounded
                        ' sum. This is the figure that goes in column 4 of the total row.
                        sumarimpSinRedondeo = sumarimpSinRedondeo + sumarconimportefacturas

                        hoja.Cells(NIncial + 10, 4) = sumarconimportefacturas
                        hoja.Cells(NIncial + 10, 7) = sumarconimporte2facturas

                        ' NIncial moves only after a matching row, so the total row sits directly
                        ' under the last written line.
                        NIncial = NIncial + 1

                    End If

                Next

                ' The totals go on the row just after the last listed line, in bold, with the
                ' rounded sum in column 7 and the unrounded sum in column 4.
                hoja.Cells(NIncial + 10, 7).Font.Bold = True
                ' Columns 5 and 6 of the total row are made bold, but nothing is written in them.
                hoja.Cells(NIncial + 10, 6).Font.Bold = True
                hoja.Cells(NIncial + 10, 5).Font.Bold = True
                hoja.Cells(NIncial + 10, 4).Font.Bold = True
                ' If rows were fetched but none matched the delegation, NIncial is still 1. The
                ' total row then lands on row 11 and shows 0 in both columns.
                hoja.Cells(NIncial + 10, 7) = sumarimp
                hoja.Cells(NIncial + 10, 4) = sumarimpSinRedondeo

            End If


            ' This leaves one blank row before the section title, whether or not invoiced rows
            ' were listed.
            NIncial = NIncial + 2
            ' The references are dropped here, and the next query creates a new command and table.
            DbLinea = Nothing
            cmSQL = Nothing
            hoja.Cells(NIncial + 10, 1).Font.size = 10
            hoja.Cells(NIncial + 10, 1).Font.Bold = True
            ' Layout example: with three listed invoiced lines NIncial is 4, so the total is on
            ' row 14 and this title on row 16. The header is then on row 18 and the first
            ' non-invoiced line on row 19. With no invoiced rows the title is on row 13.
            hoja.Cells(NIncial + 10, 1) = "COBROS SIN FACTURA"
            NIncial = NIncial + 2

            ' The header labels columns 1 to 4, 7 and 8. Columns 5 and 6 stay blank but get the
            ' same borders as the labelled cells.
            hoja.Cells(NIncial + 10, 1) = "Fecha"
            hoja.Cells(NIncial + 10, 2) = "N. Col/NIF"
            hoja.Cells(NIncial + 10, 3) = "NOMBRE"
            hoja.Cells(NIncial + 10, 4) = "ASUNTO"
            hoja.Cells(NIncial + 10, 7) = "TOTAL"
            ' Alignment is set with Excel's numeric constant on columns 2, 3, 7 and 8 of this
            ' header row only.
            hoja.Cells(NIncial + 10, 8).HorizontalAlignment = -4108
            hoja.Cells(NIncial + 10, 2).HorizontalAlignment = -4108
            hoja.Cells(NIncial + 10, 3).HorizontalAlignment = -4108
            hoja.Cells(NIncial + 10, 7).HorizontalAlignment = -4108
            ' LineStyle is set on each cell's whole Borders collection. Items 1 to 3 of that
            ' collection are then coloured white, and the same pattern repeats for every header
            ' column.
            hoja.Cells(NIncial + 10, 7).Borders.LineStyle = 1
            hoja.Cells(NIncial + 10, 7).Borders(1).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 7).Borders(2).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 7).Borders(3).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 1).Borders.LineStyle = 1
            hoja.Cells(NIncial + 10, 1).Borders(1).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 1).Borders(2).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 1).Borders(3).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 2).Borders.LineStyle = 1
            hoja.Cells(NIncial + 10, 2).Borders(1).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 2).Borders(2).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 2).Borders(3).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 3).Borders.LineStyle = 1
            hoja.Cells(NIncial + 10, 3).Borders(1).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 3).Borders(2).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 3).Borders(3).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 4).Borders.LineStyle = 1
            hoja.Cells(NIncial + 10, 4).Borders(1).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 4).Borders(2).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 4).Borders(3).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 5).Borders.LineStyle = 1
            hoja.Cells(NIncial + 10, 5).Borders(1).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 5).Borders(2).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 5).Borders(3).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 6).Borders.LineStyle = 1
            hoja.Cells(NIncial + 10, 6).Borders(1).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 6).Borders(2).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 6).Borders(3).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 8).Borders.LineStyle = 1
            hoja.Cells(NIncial + 10, 8).Borders(1).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 8).Borders(2).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 8).Borders(3).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 8) = "FORMA DE PAGO"
            ' Data lines start on the row directly under the header row.
            NIncial = NIncial + 1


            ' Non-invoiced collections are exactly the COBRO3 rows the invoiced query left out.
            ' They use the same date, form and account conditions, but these texts have no anulado
            ' condition.
            If Me.cmbEmpresa.Text = "COAAT" Then
                lisSQL = "SELECT * FROM REMESAS WHERE RPAGADO=1  AND RFECHAPAGO >='" & fechaincioDate & "' AND RFECHAPAGO<='" & fechafinDate & "' and (rformapago='Caja' or rformapago='Caja La Palma' or rformapago='Caja Gijón' or rformapago='Talón' or rformapago='TPV Físico') and rcuentasalida='COLEGIO1' and rtipoorigen='COBRO3' order by rformapago"

                If variables.G_ProvinciaColegio_Prefijo = "TE" Then
                    ' Only in the TE province are non-invoiced collections filtered by the
                    ' delegacion column of REMESAS itself. Outside TE this section lists every
                    ' delegation.
                    lisSQL = "SELECT * FROM REMESAS WHERE RPAGADO=1  AND RFECHACREACION >='" & fechaincioDate & "' AND RFECHACREACION<='" & fechafinDate & "' and rcuentasalida='COLEGIO1' and rtipoorigen='COBRO3' and ( rformapago like '%Caja%' or rformapago='Talón' or rformapago='Cheque' ) and delegacion=@delegacion order by rformapago"


                End If

            End If


            ' The AGENCIA and FUNDACIÓN blocks repeat the COAAT selection with accounts COLEGIO2
            ' and COLEGIO3, and keep the same TE replacement.
            If Me.cmbEmpresa.Text = "AGENCIA" Then
                lisSQL = "SELECT * FROM REMESAS WHERE RPAGADO=1  AND RFECHAPAGO >='" & fechaincioDate & "' AND RFECHAPAGO<='" & fechafinDate & "' and (rformapago='Caja' or rformapago='Caja La Palma' or rformapago='Caja Gijón' or rformapago='Talón' or rformapago='TPV Físico') and rcuentasalida='COLEGIO2' and  rtipoorigen='COBRO3' order by rformapago"
                If variables.G_ProvinciaColegio_Prefijo = "TE" Then
                    lisSQL = "SELECT * FROM REMESAS WHERE RPAGADO=1  AND RFECHACREACION >='" & fechaincioDate & "' AND RFECHACREACION<='" & fechafinDate & "' and rcuentasalida='COLEGIO2' and rtipoorigen='COBRO3' and ( rformapago like '%Caja%' or rformapago='Talón' or rformapago='Cheque' ) and delegacion=@delegacion order by rformapago"

                End If

            End If


            If Me.cmbEmpresa.Text = "FUNDACIÓN" Then
                lisSQL = "SELECT * FROM REMESAS WHERE RPAGADO=1  AND RFECHAPAGO >='" & fechaincioDate & "' AND RFECHAPAGO<='" & fechafinDate & "' and (rformapago='Caja' or rformapago='Caja La Palma' or rformapago='Caja Gijón' or rformapago='Talón' or rformapago='TPV Físico') and rcuentasalida='COLEGIO3' and  rtipoorigen='COBRO3' order by rformapago"
                If variables.G_ProvinciaColegio_Prefijo = "TE" Then
                    lisSQL = "SELECT * FROM REMESAS WHERE RPAGADO=1  AND RFECHACREACION >='" & fechaincioDate & "' AND RFECHACREACION<='" & fechafinDate & "' and rcuentasalida='COLEGIO3' and rtipoorigen='COBRO3' and ( rformapago like '%Caja%' or rformapago='Talón' or rformapago='Cheque' ) and delegacion=@delegacion order by rformapago"

                End If

            End If

            ' From here sumarconimportefacturas holds one rounded line and sumarconimporteCardex
            ' the running section total.
            sumarconimportefacturas = 0.0
            sumarconimporteCardex = 0.0

            cmSQL = New SqlCommand(lisSQL, cn)
            ' The @delegacion parameter is added whichever text was chosen. Only the TE texts
            ' reference it.
            cmSQL.Parameters.AddWithValue("@delegacion", txtdelegacion.Text)
            DbLinea = New DataTable
            DbLinea.Load(cmSQL.ExecuteReader)
            DbLinea.TableName = "TABLALECTURA"
            sql = ""

            If DbLinea.Rows.Count > 0 Then


                ' No department lookup is made in this loop. Outside TE every fetched row is
                ' listed, and in TE the query has already applied the delegation.
                For Each linea As DataRow In DbLinea.Rows

                    ' The payer columns are filled as in the invoiced section: the member number
                    ' and name, or the client's dni and name.
                    If linea("rorigenoficial") <> "0" Then

                        hoja.Cells(NIncial + 10, 2) = linea("rorigenoficial")
                        hoja.Cells(NIncial + 10, 3) = funcionesGenerales.LanzarSQL_String("select nombre from colegiados where ccolegiadooficial='" & LiteralSQL(linea("rorigenoficial")) & "'", "cn")

                    Else

                        hoja.Cells(NIncial + 10, 2) = funcionesGenerales.LanzarSQL_String("Select dni from clientes where ccliente=" & linea("rcliente"), "cn")
                        hoja.Cells(NIncial + 10, 3) = funcionesGenerales.LanzarSQL_String("Select nombre from clientes where ccliente=" & linea("rcliente"), "cn")

                    End If


                    ' Each line is rounded to cents before being shown and added, so the section
                    ' total is the sum of rounded amounts.
                    sumarconimportefacturas = Math.Round(linea("Rimporte"), 2, MidpointRounding.ToEven)

                    ' The total adds the same rounded value the line shows, so column 7 adds up
                    ' exactly. Example: 20.005 and 30.10 show 20.00 and 30.10 and total 50.10.
                    sumarconimporteCardex = sumarconimporteCardex + Math.Round(linea("Rimporte"), 2, MidpointRounding.ToEven)


                    ' Column 4 shows the concept text instead of an invoice, and the payment date
                    ' goes to column 1 instead of column 5.
                    hoja.Cells(NIncial + 10, 4) = linea("rconcepto1")
                    hoja.Cells(NIncial + 10, 7) = sumarconimportefacturas
                    hoja.Cells(NIncial + 10, 8) = linea("rformapago")
                    ' A null payment date leaves the date cell empty; the row is still written.
                    If Not IsDBNull(linea("rfechapago")) Then hoja.Cells(NIncial + 10, 1) = linea("rfechapago")

                    ' Every fetched row takes one sheet row, since nothing in this loop skips a
                    ' row.
                    NIncial = NIncial + 1

                Next

                ' Only the rounded total is written, in column 7 of the row after the last line.
                hoja.Cells(NIncial + 10, 7).Font.Bold = True
                hoja.Cells(NIncial + 10, 7) = sumarconimporteCardex
            End If
            ' Totalcuentas below uses whatever was summed, so an empty section adds 0.
            NIncial = NIncial + 2


            ' ENTRADAS is the rounded invoiced total plus the non-invoiced total. Example:
            ' 1,250.40 + 300.10 = 1,550.50. The unrounded invoiced sum does not take part.
            Totalcuentas = Math.Round(sumarimp + sumarconimporteCardex, 2, MidpointRounding.ToEven)
            DbLinea = Nothing
            cmSQL = Nothing
            hoja.Cells(NIncial + 10, 1).Font.size = 10
            hoja.Cells(NIncial + 10, 1).Font.Bold = True
            ' The outflow title sits two rows below the non-invoiced total, or two rows below that
            ' section's header position when it had no rows.
            hoja.Cells(NIncial + 10, 1) = "SALIDAS CAJA"
            NIncial = NIncial + 2

            ' The outflow header labels only columns 1, 3 and 7. Column 8 is aligned, but it gets
            ' no label and no borders here.
            hoja.Cells(NIncial + 10, 1) = "Fecha"

            hoja.Cells(NIncial + 10, 3) = "CONCEPTO"
            hoja.Cells(NIncial + 10, 7) = "TOTAL"
            hoja.Cells(NIncial + 10, 8).HorizontalAlignment = -4108
            hoja.Cells(NIncial + 10, 2).HorizontalAlignment = -4108
            hoja.Cells(NIncial + 10, 3).HorizontalAlignment = -4108
            hoja.Cells(NIncial + 10, 7).HorizontalAlignment = -4108

            hoja.Cells(NIncial + 10, 7).Borders.LineStyle = 1
            hoja.Cells(NIncial + 10, 7).Borders(1).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 7).Borders(2).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 7).Borders(3).Color = RGB(255, 255, 255)

            hoja.Cells(NIncial + 10, 1).Borders.LineStyle = 1
            hoja.Cells(NIncial + 10, 1).Borders(1).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 1).Borders(2).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 1).Borders(3).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 2).Borders.LineStyle = 1
            hoja.Cells(NIncial + 10, 2).Borders(1).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 2).Borders(2).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 2).Borders(3).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 3).Borders.LineStyle = 1
            hoja.Cells(NIncial + 10, 3).Borders(1).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 3).Borders(2).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 3).Borders(3).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 4).Borders.LineStyle = 1
            hoja.Cells(NIncial + 10, 4).Borders(1).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 4).Borders(2).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 4).Borders(3).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 5).Borders.LineStyle = 1
            hoja.Cells(NIncial + 10, 5).Borders(1).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 5).Borders(2).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 5).Borders(3).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 6).Borders.LineStyle = 1
            hoja.Cells(NIncial + 10, 6).Borders(1).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 6).Borders(2).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 6).Borders(3).Color = RGB(255, 255, 255)
            ' Outflow lines start on the row directly under this header.
            NIncial = NIncial + 1


            If Me.cmbEmpresa.Text = "COAAT" Then
                ' Outflows come from SalidasCaja, matched on scfecha within the inclusive range
                ' and on the entity text, and sorted by concept. They have no link to remittances
                ' or payment forms.
                lisSQL = "SELECT * FROM SalidasCaja WHERE scfecha>='" & fechaincioDate & "' AND scfecha<='" & fechafinDate & "' and scentidad='COAAT' order by SCconcepto"
                If variables.G_ProvinciaColegio_Prefijo = "TE" Then
                    ' In TE the outflows are also filtered on SCDelegacion against the delegation
                    ' box text, through the parameter added after the command is built.
                    lisSQL = "SELECT * FROM SalidasCaja WHERE scfecha>='" & fechaincioDate & "' AND scfecha<='" & fechafinDate & "' and scentidad='COAAT' and SCDelegacion=@delegacion order by SCconcepto"

                End If

            End If


            ' For AGENCIA the stored entity text is the same as the combo text.
            If Me.cmbEmpresa.Text = "AGENCIA" Then
                lisSQL = "SELECT * FROM SalidasCaja WHERE scfecha>='" & fechaincioDate & "' AND scfecha<='" & fechafinDate & "' and scentidad='AGENCIA' order by SCconcepto"
                If variables.G_ProvinciaColegio_Prefijo = "TE" Then
                    lisSQL = "SELECT * FROM SalidasCaja WHERE scfecha>='" & fechaincioDate & "' AND scfecha<='" & fechafinDate & "' and scentidad='AGENCIA' and SCDelegacion=@delegacion order by SCconcepto"

                End If

            End If



            ' The outflow table stores this entity as 'FUNDACION' without an accent, while the
            ' combo text checked here has one.
            If Me.cmbEmpresa.Text = "FUNDACIÓN" Then
                lisSQL = "SELECT * FROM SalidasCaja WHERE scfecha>='" & fechaincioDate & "' AND scfecha<='" & fechafinDate & "' and scentidad='FUNDACION' order by SCconcepto"
                If variables.G_ProvinciaColegio_Prefijo = "TE" Then
                    lisSQL = "SELECT * FROM SalidasCaja WHERE scfecha>='" & fechaincioDate & "' AND scfecha<='" & fechafinDate & "' and scentidad='FUNDACION' and SCDelegacion=@delegacion order by SCconcepto"

                End If

            End If


            cmSQL = New SqlCommand(lisSQL, cn)
            cmSQL.Parameters.AddWithValue("@delegacion", txtdelegacion.Text)
            DbLinea = New DataTable
            DbLinea.Load(cmSQL.ExecuteReader)
            DbLinea.TableName = "TABLALECTURA"

            If DbLinea.Rows.Count > 0 Then


                ' Each outflow row takes one sheet row, even when some of its cells stay blank.
                For Each itemCaja As DataRow In DbLinea.Rows

                    ' Null concept or date leaves that cell blank. A null amount is not counted,
                    ' but the row is still used.
                    If Not IsDBNull(itemCaja("scconcepto")) Then hoja.Cells(NIncial + 10, 3) = itemCaja("scconcepto")
                    If Not IsDBNull(itemCaja("scfecha")) Then hoja.Cells(NIncial + 10, 1) = itemCaja("scfecha")

                    If Not IsDBNull(itemCaja("scimporte")) Then
                        ' Each outflow is rounded to cents. The running total is re-rounded after
                        ' every addition, so it always holds two decimals.
                        sumarimpCardex = Round(itemCaja("scimporte"), 2, MidpointRounding.ToEven)
                        hoja.Cells(NIncial + 10, 7) = sumarimpCardex
                        ' Example: two outflows of 100.125 each round to 100.12, so the total
                        ' becomes 200.24.
                        sumarimpAbonosCardex = sumarimpAbonosCardex + sumarimpCardex
                        sumarimpAbonosCardex = Round(sumarimpAbonosCardex, 2, MidpointRounding.ToEven)

                    End If


                    ' NIncial moves for every outflow row, whether or not it had an amount.
                    NIncial = NIncial + 1
                Next

            End If

            ' Unlike the collection sections, the outflow total is written even when there are no
            ' rows, showing 0.
            hoja.Cells(NIncial + 10, 7).Font.Bold = True
            hoja.Cells(NIncial + 10, 7) = sumarimpAbonosCardex

            DbLinea = Nothing
            cmSQL = Nothing
            ' The summary block starts two rows below the outflow total.
            NIncial = NIncial + 2
            hoja.Cells(NIncial + 10, 1).Font.size = 10
            hoja.Cells(NIncial + 10, 2).Font.size = 10
            hoja.Cells(NIncial + 10, 3).Font.size = 10
            hoja.Cells(NIncial + 10, 1).Font.Bold = True
            hoja.Cells(NIncial + 10, 2).Font.Bold = True
            hoja.Cells(NIncial + 10, 3).Font.Bold = True
            ' The summary is a row of three labels above a row of three figures in the same
            ' columns.
            hoja.Cells(NIncial + 10, 1) = "ENTRADAS"
            hoja.Cells(NIncial + 10, 2) = "SALIDAS"
            hoja.Cells(NIncial + 10, 3) = "TOTAL SALDO CAJA"
            hoja.cells(NIncial + 10, 1).Borders.LineStyle = 1
            hoja.Cells(NIncial + 10, 1).Borders(1).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 1).Borders(2).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 1).Borders(3).Color = RGB(255, 255, 255)
            hoja.cells(NIncial + 10, 2).Borders.LineStyle = 1
            hoja.Cells(NIncial + 10, 2).Borders(1).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 2).Borders(2).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 2).Borders(3).Color = RGB(255, 255, 255)
            hoja.cells(NIncial + 10, 3).Borders.LineStyle = 1
            hoja.Cells(NIncial + 10, 3).Borders(1).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 3).Borders(2).Color = RGB(255, 255, 255)
            hoja.Cells(NIncial + 10, 3).Borders(3).Color = RGB(255, 255, 255)
            ' The figures go on the row directly under the labels.
            NIncial = NIncial + 1
            hoja.Cells(NIncial + 10, 1).Font.size = 10
            hoja.Cells(NIncial + 10, 1).Font.Bold = True
            hoja.Cells(NIncial + 10, 2).Font.size = 10
            hoja.Cells(NIncial + 10, 2).Font.Bold = True
            hoja.Cells(NIncial + 10, 3).Font.size = 10
            hoja.Cells(NIncial + 10, 3).Font.Bold = True
            ' All three figures use two decimals with a thousands separator.
            hoja.Cells(NIncial + 10, 1).NumberFormat = "#,##0.00"
            hoja.Cells(NIncial + 10, 2).NumberFormat = "#,##0.00"
            hoja.Cells(NIncial + 10, 3).NumberFormat = "#,##0.00"
            ' The cash balance is entries minus cash outflows. Example: 1,550.50 - 200.25 =
            ' 1,350.25.
            totalsaldocaja = Totalcuentas - sumarimpAbonosCardex
            ' Entries, outflows and balance go in columns 1 to 3, under their labels.
            hoja.Cells(NIncial + 10, 1) = Totalcuentas
            hoja.Cells(NIncial + 10, 2) = sumarimpAbonosCardex
            hoja.Cells(NIncial + 10, 3) = totalsaldocaja
            hoja.PageSetup.LeftFooter = "Fecha: &D &B&I"
            hoja.PageSetup.RightFooter = "Página: &P de &N"

            ' The bank sheet is filled only for the TE province, so the template must contain a
            ' "cuadre_banco" worksheet. Inside this block every TE test below is true.
            If variables.G_ProvinciaColegio_Prefijo = "TE" Then

                ' xapp.Worksheets refers to the active workbook, which is the one just added from
                ' the template copy.
                hoja = xapp.Worksheets("cuadre_banco")
                ' Re-parsing the same boxes gives the same dates that were used for the cash
                ' sheet.
                fechaincioDate = DateTime.ParseExact(finicio.Text, "dd/MM/yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                fechafinDate = DateTime.ParseExact(ffin.Text, "dd/MM/yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                ' The bank sheet's header uses the same cells as the cash sheet, so the
                ' cuadre_banco template sheet needs the same header layout.
                hoja.Cells(4, 2) = cmbEmpresa.Text

                stringdelegacion = ""

                If variables.G_ProvinciaColegio_Prefijo = "TE" Then

                    Select Case txtdelegacion.Text

                        Case "01"

                            stringdelegacion = "TENERIFE"
                        Case "02"

                            stringdelegacion = "LA PALMA"
                        Case "03"

                            stringdelegacion = "LA GOMERA"
                        Case "04"

                            stringdelegacion = "EL HIERRO"
                        Case Else

                            stringdelegacion = "SIN ASIGNAR"

                    End Select

                End If


                hoja.Cells(4, 3) = "DELEGACIÓN: " & stringdelegacion

                ' The parsed dates are written as Date values, as on the cash sheet.
                hoja.Cells(5, 2) = fechaincioDate
                hoja.Cells(6, 2) = fechafinDate


                ' The general cash text assigned first is overwritten by the TE bank text, so only
                ' the bank selection is run in this block.
                If Me.cmbEmpresa.Text = "COAAT" Then
                    lisSQL = "SELECT  * FROM REMESAS WHERE RPAGADO=1  AND RFECHAPAGO >='" & fechaincioDate & "' AND RFECHAPAGO<='" & fechafinDate & "' and (rformapago='Caja' or rformapago='Caja La Palma' or rformapago='Caja Gijón' or rformapago='Talón' or rformapago='TPV Físico') and rcuentasalida='COLEGIO1' and rtipoorigen<>'COBRO3' and (anulado=0 OR ANULADO IS NULL) order by rformapago"
                    If variables.G_ProvinciaColegio_Prefijo = "TE" Then
                        ' The bank sheet takes the complement of the cash forms: anything not
                        ' containing "Caja" or "cuenta" and not Talón or Cheque. A payment form
                        ' therefore lands on at most one of the two sheets.
                        lisSQL = "SELECT  * FROM REMESAS WHERE RPAGADO=1  AND RFECHACREACION >='" & fechaincioDate & "' AND RFECHACREACION<='" & fechafinDate & "' and (rformapago not like '%Caja%' and rformapago<>'Talón' and rformapago<>'Cheque' and rformapago not like '%cuenta%') and rcuentasalida='COLEGIO1'and (anulado=0 OR ANULADO IS NULL) order by rformapago"

                    End If


                End If


                ' AGENCIA and FUNDACIÓN use the same bank selection on accounts COLEGIO2 and
                ' COLEGIO3.
                If Me.cmbEmpresa.Text = "AGENCIA" Then
                    lisSQL = "SELECT  * FROM REMESAS WHERE RPAGADO=1  AND RFECHAPAGO >='" & fechaincioDate & "' AND RFECHAPAGO<='" & fechafinDate & "' and (rformapago='Caja' or rformapago='Caja La Palma' or  rformapago='Caja Gijón' or rformapago='Talón' or rformapago='TPV Físico') and rcuentasalida='COLEGIO2' and  rtipoorigen<>'COBRO3' and (anulado=0 OR ANULADO IS NULL) order by rformapago"
                    If variables.G_ProvinciaColegio_Prefijo = "TE" Then
                        lisSQL = "SELECT  * FROM REMESAS WHERE RPAGADO=1  AND RFECHACREACION >='" & fechaincioDate & "' AND RFECHACREACION<='" & fechafinDate & "' and (rformapago not like '%Caja%' and rformapago<>'Talón' and rformapago<>'Cheque' and rformapago not like '%cuenta%') and rcuentasalida='COLEGIO2'and (anulado=0 OR ANULADO IS NULL) order by rformapago"

                    End If

                End If


                If Me.cmbEmpresa.Text = "FUNDACIÓN" Then
                    lisSQL = "SELECT  * FROM REMESAS WHERE RPAGADO=1  AND RFECHAPAGO >='" & fechaincioDate & "' AND RFECHAPAGO<='" & fechafinDate & "' and (rformapago='Caja' or rformapago='Caja La Palma' or  rformapago='Caja Gijón'  or rformapago='Talón' or rformapago='TPV Físico') and rcuentasalida='COLEGIO3' and  rtipoorigen<>'COBRO3' and (anulado=0 OR ANULADO IS NULL) order by rformapago"
                    If variables.G_ProvinciaColegio_Prefijo = "TE" Then
                        lisSQL = "SELECT  * FROM REMESAS WHERE RPAGADO=1  AND RFECHACREACION >='" & fechaincioDate & "' AND RFECHACREACION<='" & fechafinDate & "' and (rformapago not like '%Caja%' and rformapago<>'Talón' and rformapago<>'Cheque' and rformapago not like '%cuenta%') and rcuentasalida='COLEGIO3'and (anulado=0 OR ANULADO IS NULL) order by rformapago"

                    End If

                End If

                ' The invoiced sums restart so that the bank totals contain only bank rows.
                ' Totalcuentas is later recomputed from these values.
                sumarimp = 0.0
                sumarimpSinRedondeo = 0.0
                cmSQL = New SqlCommand(lisSQL, cn)
                DbLinea = New DataTable
                DbLinea.Load(cmSQL.ExecuteReader)
                DbLinea.TableName = "TABLALECTURA"
                sql = ""
                ' The row counter restarts so the bank sheet uses the same layout as the cash
                ' sheet, with data from row 11.
                NIncial = 1

                If DbLinea.Rows.Count > 0 Then


                    ' The bank loop follows the cash loop's rules: a department lookup, an exact
                    ' match with the delegation box, the payer taken from member or client, and
                    ' credit notes negated.
                    For Each itemBanco As DataRow In DbLinea.Rows

                        sql = ""
                        delegacionlinea = ""


                        sql = "select departamento from " & NombreTablaSQL(itemBanco("rlinea")) & " where numfact=" & itemBanco("rclavefactura") & " and importe<>0"
                        delegacionlinea = funcionesGenerales.LanzarSQL_String(sql, "cn")
                        If delegacionlinea = "NULL" Then delegacionlinea = "0"

                        ' Rows that do not match are skipped without using a sheet row, as on the
                        ' cash sheet.
                        If delegacionlinea = txtdelegacion.Text Then


                            sql = "select numfactcompleto from " & NombreTablaSQL(itemBanco("rlinea")) & " where numfact=" & itemBanco("rclavefactura") & " and importe<>0"
                            lcnumfacturas = funcionesGenerales.LanzarSQL_String(sql, "cn")
                            If itemBanco("rorigenoficial") <> "0" Then

                                hoja.Cells(NIncial + 10, 2) = itemBanco("rorigenoficial")
                                hoja.Cells(NIncial + 10, 3) = funcionesGenerales.LanzarSQL_String("select nombre from colegiados where ccolegiadooficial='" & LiteralSQL(itemBanco("rorigenoficial")) & "'", "cn")

                            Else

                                hoja.Cells(NIncial + 10, 2) = funcionesGenerales.LanzarSQL_String("Select dni from clientes where ccliente=" & itemBanco("rcliente"), "cn")
                                hoja.Cells(NIncial + 10, 3) = funcionesGenerales.LanzarSQL_String("Select nombre from clientes where ccliente=" & itemBanco("rcliente"), "cn")

                            End If

                            ' The same sign and rounding rules as on the cash sheet apply to bank
                            ' collections.
                            sumarconimportefacturas = itemBanco("rimporte")
                            ' The invoice column again shows the full invoice text followed
                            ' directly by the key.
                            hoja.Cells(NIncial + 10, 1) = lcnumfacturas & itemBanco("rclavefactura")
                            hoja.Cells(NIncial + 10, 8) = itemBanco("rformapago")
                            ' The bank sheet puts the creation date in column 5 and the payment
                            ' date in column 6. The cash sheet puts only the payment date, in
                            ' column 5.
                            If Not IsDBNull(itemBanco("rfechacreacion")) Then hoja.Cells(NIncial + 10, 5) = itemBanco("rfechacreacion")
                            If Not IsDBNull(itemBanco("rfechapago")) Then hoja.Cells(NIncial + 10, 6) = itemBanco("rfechapago")

                            If itemBanco("ABONO") = True Then

                                sumarconimportefacturas = sumarconimportefacturas * -1

                            End If
                            sumarconimporte2facturas = Math.Round(sumarconimportefacturas, 2, MidpointRounding.ToEven)

                            ' The rounded and unrounded sums are kept apart here as well, for
                            ' columns 7 and 4 of the total row.
                            sumarimp = sumarimp + sumarconimporte2facturas

                            sumarimpSinRedondeo = sumarimpSinRedondeo + sumarconimportefacturas

                            hoja.Cells(NIncial + 10, 4) = sumarconimportefacturas
                            hoja.Cells(NIncial + 10, 7) = sumarconimporte2facturas

                            ' NIncial moves only for written rows, which keeps the bank total
                            ' directly under the last line.
                            NIncial = NIncial + 1

                        End If

                    Next

                    ' The total row mirrors the cash sheet. If rows were fetched but none matched,
                    ' it lands on row 11 with zeros.
                    hoja.Cells(NIncial + 10, 7).Font.Bold = True
                    hoja.Cells(NIncial + 10, 6).Font.Bold = True
                    hoja.Cells(NIncial + 10, 5).Font.Bold = True
                    hoja.Cells(NIncial + 10, 4).Font.Bold = True
                    hoja.Cells(NIncial + 10, 7) = sumarimp
                    hoja.Cells(NIncial + 10, 4) = sumarimpSinRedondeo

                End If


                ' The spacing matches the cash sheet: one blank row, the title, another blank row,
                ' then the header.
                NIncial = NIncial + 2
                DbLinea = Nothing
                cmSQL = Nothing
                hoja.Cells(NIncial + 10, 1).Font.size = 10
                hoja.Cells(NIncial + 10, 1).Font.Bold = True
                hoja.Cells(NIncial + 10, 1) = "COBROS SIN FACTURA"
                NIncial = NIncial + 2

                ' This header is identical to the header of the cash sheet's non-invoiced section.
                hoja.Cells(NIncial + 10, 1) = "Fecha"
                hoja.Cells(NIncial + 10, 2) = "N. Col/NIF"
                hoja.Cells(NIncial + 10, 3) = "NOMBRE"
                hoja.Cells(NIncial + 10, 4) = "ASUNTO"
                hoja.Cells(NIncial + 10, 7) = "TOTAL"
                hoja.Cells(NIncial + 10, 8).HorizontalAlignment = -4108
                hoja.Cells(NIncial + 10, 2).HorizontalAlignment = -4108
                hoja.Cells(NIncial + 10, 3).HorizontalAlignment = -4108
                hoja.Cells(NIncial + 10, 7).HorizontalAlignment = -4108
                hoja.Cells(NIncial + 10, 7).Borders.LineStyle = 1
                hoja.Cells(NIncial + 10, 7).Borders(1).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 7).Borders(2).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 7).Borders(3).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 1).Borders.LineStyle = 1
                hoja.Cells(NIncial + 10, 1).Borders(1).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 1).Borders(2).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 1).Borders(3).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 2).Borders.LineStyle = 1
                hoja.Cells(NIncial + 10, 2).Borders(1).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 2).Borders(2).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 2).Borders(3).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 3).Borders.LineStyle = 1
                hoja.Cells(NIncial + 10, 3).Borders(1).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 3).Borders(2).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 3).Borders(3).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 4).Borders.LineStyle = 1
                hoja.Cells(NIncial + 10, 4).Borders(1).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 4).Borders(2).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 4).Borders(3).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 5).Borders.LineStyle = 1
                hoja.Cells(NIncial + 10, 5).Borders(1).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 5).Borders(2).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 5).Borders(3).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 6).Borders.LineStyle = 1
                hoja.Cells(NIncial + 10, 6).Borders(1).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 6).Borders(2).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 6).Borders(3).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 8).Borders.LineStyle = 1
                hoja.Cells(NIncial + 10, 8).Borders(1).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 8).Borders(2).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 8).Borders(3).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 8) = "FORMA DE PAGO"
                ' Non-invoiced bank lines start directly under the header.
                NIncial = NIncial + 1


                ' Non-invoiced bank collections use the same non-cash form conditions as the
                ' invoiced bank query, and are also filtered on the REMESAS delegacion column.
                If Me.cmbEmpresa.Text = "COAAT" Then
                    lisSQL = "SELECT * FROM REMESAS WHERE RPAGADO=1  AND RFECHAPAGO >='" & fechaincioDate & "' AND RFECHAPAGO<='" & fechafinDate & "' and (rformapago='Caja' or rformapago='Caja La Palma'  or  rformapago='Caja Gijón' or rformapago='Talón' or rformapago='TPV Físico') and rcuentasalida='COLEGIO1' and rtipoorigen='COBRO3' order by rformapago"

                    If variables.G_ProvinciaColegio_Prefijo = "TE" Then
                        lisSQL = "SELECT * FROM REMESAS WHERE RPAGADO=1  AND RFECHACREACION >='" & fechaincioDate & "' AND RFECHACREACION<='" & fechafinDate & "' and rcuentasalida='COLEGIO1' and rtipoorigen='COBRO3' and  rformapago not like '%Caja%' and rformapago<>'Talón' and rformapago<>'Cheque'  and rformapago not like '%cuenta%' and delegacion=@delegacion order by rformapago"


                    End If

                End If


                If Me.cmbEmpresa.Text = "AGENCIA" Then
                    lisSQL = "SELECT * FROM REMESAS WHERE RPAGADO=1  AND RFECHAPAGO >='" & fechaincioDate & "' AND RFECHAPAGO<='" & fechafinDate & "' and (rformapago='Caja' or rformapago='Caja La Palma'  or  rformapago='Caja Gijón' or rformapago='Talón' or rformapago='TPV Físico') and rcuentasalida='COLEGIO2' and  rtipoorigen='COBRO3' order by rformapago"
                    If variables.G_ProvinciaColegio_Prefijo = "TE" Then
                        lisSQL = "SELECT * FROM REMESAS WHERE RPAGADO=1  AND RFECHACREACION >='" & fechaincioDate & "' AND RFECHACREACION<='" & fechafinDate & "' and rcuentasalida='COLEGIO2' and rtipoorigen='COBRO3' and  rformapago not like '%Caja%' and rformapago<>'Talón' and rformapago<>'Cheque'  and rformapago not like '%cuenta%'  and delegacion=@delegacion order by rformapago"

                    End If

                End If


                If Me.cmbEmpresa.Text = "FUNDACIÓN" Then
                    lisSQL = "SELECT * FROM REMESAS WHERE RPAGADO=1  AND RFECHAPAGO >='" & fechaincioDate & "' AND RFECHAPAGO<='" & fechafinDate & "' and (rformapago='Caja' or rformapago='Caja La Palma'  or  rformapago='Caja Gijón' or rformapago='Talón' or rformapago='TPV Físico') and rcuentasalida='COLEGIO3' and  rtipoorigen='COBRO3' order by rformapago"

                    If variables.G_ProvinciaColegio_Prefijo = "TE" Then
                        lisSQL = "SELECT * FROM REMESAS WHERE RPAGADO=1  AND RFECHACREACION >='" & fechaincioDate & "' AND RFECHACREACION<='" & fechafinDate & "' and rcuentasalida='COLEGIO3' and rtipoorigen='COBRO3' and  rformapago not like '%Caja%' and rformapago<>'Talón' and rformapago<>'Cheque'  and rformapago not like '%cuenta%'  and delegacion=@delegacion order by rformapago"

                    End If

                End If


                ' Both sums restart so the bank's non-invoiced total holds only rows from this
                ' query.
                sumarconimportefacturas = 0.0
                sumarconimporteCardex = 0.0
                cmSQL = New SqlCommand(lisSQL, cn)
                ' Here the parameter is used, because every bank text in this block refers to
                ' @delegacion.
                cmSQL.Parameters.AddWithValue("@delegacion", txtdelegacion.Text)
                DbLinea = New DataTable
                DbLinea.Load(cmSQL.ExecuteReader)
                DbLinea.TableName = "TABLALECTURA"

                sql = ""

                If DbLinea.Rows.Count > 0 Then


                    ' Rows are listed without a department lookup, as on the cash sheet.
                    For Each itemCobrosBanco As DataRow In DbLinea.Rows

                        If itemCobrosBanco("rorigenoficial") <> "0" Then

                            hoja.Cells(NIncial + 10, 2) = itemCobrosBanco("rorigenoficial")
                            hoja.Cells(NIncial + 10, 3) = funcionesGenerales.LanzarSQL_String("select nombre from colegiados where ccolegiadooficial='" & LiteralSQL(itemCobrosBanco("rorigenoficial")) & "'", "cn")

                        Else

                            hoja.Cells(NIncial + 10, 2) = funcionesGenerales.LanzarSQL_String("Select dni from clientes where ccliente=" & itemCobrosBanco("rcliente"), "cn")
                            hoja.Cells(NIncial + 10, 3) = funcionesGenerales.LanzarSQL_String("Select nombre from clientes where ccliente=" & itemCobrosBanco("rcliente"), "cn")

                        End If


                        ' The line amount is rounded to cents before it is shown, and the total
                        ' adds the same rounded value.
                        sumarconimportefacturas = Math.Round(itemCobrosBanco("Rimporte"), 2, MidpointRounding.ToEven)

                        sumarconimporteCardex = sumarconimporteCardex + Math.Round(itemCobrosBanco("Rimporte"), 2, MidpointRounding.ToEven)


                        ' Concept, rounded amount, payment form and payment date go in columns 4,
                        ' 7, 8 and 1.
                        hoja.Cells(NIncial + 10, 4) = itemCobrosBanco("rconcepto1")
                        hoja.Cells(NIncial + 10, 7) = sumarconimportefacturas
                        hoja.Cells(NIncial + 10, 8) = itemCobrosBanco("rformapago")
                        If Not IsDBNull(itemCobrosBanco("rfechapago")) Then hoja.Cells(NIncial + 10, 1) = itemCobrosBanco("rfechapago")

                        NIncial = NIncial + 1

                    Next

                    ' The bank's non-invoiced total is written only when the query returned rows.
                    hoja.Cells(NIncial + 10, 7).Font.Bold = True
                    hoja.Cells(NIncial + 10, 7) = sumarconimporteCardex

                End If
                ' This step leaves room after the non-invoiced total or after the empty data
                ' position.
                NIncial = NIncial + 2


                ' Bank ENTRADAS is the rounded invoiced total plus the non-invoiced total of the
                ' non-cash forms.
                Totalcuentas = Math.Round(sumarimp + sumarconimporteCardex, 2, MidpointRounding.ToEven)
                ' The references are released now that both bank queries have been read.
                DbLinea = Nothing
                cmSQL = Nothing


                ' Together with the increment above this leaves a larger gap, since the bank sheet
                ' has no outflow section before the summary.
                NIncial = NIncial + 2
                ' This is the same summary block as on the cash sheet, with the balance label
                ' changed to TOTAL SALDO BANCO.
                hoja.Cells(NIncial + 10, 1).Font.size = 10
                hoja.Cells(NIncial + 10, 2).Font.size = 10
                hoja.Cells(NIncial + 10, 3).Font.size = 10
                hoja.Cells(NIncial + 10, 1).Font.Bold = True
                hoja.Cells(NIncial + 10, 2).Font.Bold = True
                hoja.Cells(NIncial + 10, 3).Font.Bold = True
                hoja.Cells(NIncial + 10, 1) = "ENTRADAS"
                hoja.Cells(NIncial + 10, 2) = "SALIDAS"
                hoja.Cells(NIncial + 10, 3) = "TOTAL SALDO BANCO"
                hoja.cells(NIncial + 10, 1).Borders.LineStyle = 1
                hoja.Cells(NIncial + 10, 1).Borders(1).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 1).Borders(2).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 1).Borders(3).Color = RGB(255, 255, 255)
                hoja.cells(NIncial + 10, 2).Borders.LineStyle = 1
                hoja.Cells(NIncial + 10, 2).Borders(1).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 2).Borders(2).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 2).Borders(3).Color = RGB(255, 255, 255)
                hoja.cells(NIncial + 10, 3).Borders.LineStyle = 1
                hoja.Cells(NIncial + 10, 3).Borders(1).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 3).Borders(2).Color = RGB(255, 255, 255)
                hoja.Cells(NIncial + 10, 3).Borders(3).Color = RGB(255, 255, 255)
                ' The figures go on the row directly under the labels.
                NIncial = NIncial + 1
                hoja.Cells(NIncial + 10, 1).Font.size = 10
                hoja.Cells(NIncial + 10, 1).Font.Bold = True
                hoja.Cells(NIncial + 10, 2).Font.size = 10
                hoja.Cells(NIncial + 10, 2).Font.Bold = True
                hoja.Cells(NIncial + 10, 3).Font.size = 10
                hoja.Cells(NIncial + 10, 3).Font.Bold = True
                hoja.Cells(NIncial + 10, 1).NumberFormat = "#,##0.00"
                hoja.Cells(NIncial + 10, 2).NumberFormat = "#,##0.00"
                hoja.Cells(NIncial + 10, 3).NumberFormat = "#,##0.00"

                ' The bank sheet has no outflow section. Outflows are forced to zero here, so
                ' TOTAL SALDO BANCO always equals the bank ENTRADAS.
                sumarimpAbonosCardex = 0.0
                totalsaldocaja = Totalcuentas - sumarimpAbonosCardex

                ' Example: bank entries of 840.30 give 840.30, 0.00 and 840.30 in the three figure
                ' cells.
                hoja.Cells(NIncial + 10, 1) = Totalcuentas
                hoja.Cells(NIncial + 10, 2) = sumarimpAbonosCardex
                hoja.Cells(NIncial + 10, 3) = totalsaldocaja

                ' Footers are set again because PageSetup belongs to each worksheet separately.
                hoja.PageSetup.LeftFooter = "Fecha: &D &B&I"
                hoja.PageSetup.RightFooter = "Página: &P de &N"
            End If
            ' The cursor is reset before Excel is made visible.
            Me.Cursor = Windows.Forms.Cursors.Default

            ' Excel is shown only once both sheets are filled.
            xapp.Visible = True

        Catch ex As Exception
            ' Parse, query and Excel errors all end here, with the same message to the user and
            ' the exception text logged.
            Me.Cursor = Windows.Forms.Cursors.Default
            ' The Excel object is handed to CerrarExcel before the message box appears.
            CerrarExcel(xapp)
            ' The path in the message is the template copy, not the original template under
            ' G_PathReportsNET.
            MsgBox("No puede abrirse el fichero: " & lcxlsx)
            ' The log entry carries a fixed tag, the exception message and a context text that
            ' names a click handler.
            funcionesGenerales.AlmacenarERROR("Incidencia-cc1", ex.Message, "econ_cuadre_Caja - CmdImprimir_Click", False)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the value as text with each single quote doubled, so it can sit inside a quoted SQL
    ''' literal. Example: ab'c becomes ab''c. Nothing or DBNull give an empty string.
    ''' </summary>
    Private Function LiteralSQL(ByVal valor As Object) As String
        ' Convert.ToString turns numbers and dates into text using the current culture before the
        ' quotes are doubled.
        Return Convert.ToString(valor).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Wraps each dot-separated part of a table name in brackets and doubles any closing bracket.
    ''' Example: dbo.lineas becomes [dbo].[lineas]. An empty value gives [].
    ''' </summary>
    Private Function NombreTablaSQL(ByVal valor As Object) As String
        ' A name without dots yields one part, so lineas becomes [lineas]. Doubling a closing
        ' bracket keeps it from ending the bracketed name early.
        Dim partes As String() = Convert.ToString(valor).Split("."c)
        For i As Integer = 0 To partes.Length - 1
            partes(i) = "[" & partes(i).Replace("]", "]]") & "]"
        Next
        ' Joining with dots puts the bracketed parts back in their original order.
        Return String.Join(".", partes)
    End Function


End Class

' Loads one invoice's lines with the given query and shows up to six of them in fixed rows of text
' boxes. Along the way it sets the form-level invoice and receptor fields and locks editing when
' the invoice is remitted or posted to accounts. It then fills the payments grid from the remesas
' table and works out the amount still outstanding. Recalcular reads the six rows back by control
' name and rewrites each row's base and the total. MostrarConceptos then hides the rows that no
' line filled.
Imports System.Data.SqlClient
Partial Public Class econ_Cobros_v2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Every field the loop sets is overwritten row by row, so the invoice-level values come from
    ''' the last row returned. The query must return the columns read below, and a failure in it
    ''' exits early with the form left in its error state.
    ''' </summary>
    Sub Mostrar(query As String, codigo As String, nombre As String, Tabla As String)
        lblMensajes.Visible = False
        lbltotalvenci.Visible = False
        txttotalvenci.Text = ""
        txttotalvenci.Visible = False
        txtfalta.ForeColor = Color.Black
        lblfalta.ForeColor = Color.Black
        Dim i As Integer = 0
        btn_guardar.Enabled = True
        btn_guardar.Visible = True
        gridcobros.Enabled = True
        F_Cliente_Nombre = nombre
        F_Cliente_Codigo = codigo
        F_Tabla_Factura = Tabla
        Dim irpf As Double
        Dim iva As Double
        Dim base As Double
        Dim total As Double
        ' Proforma invoices hide cmdanadir; other invoices leave its visibility as it was.
        If Tabla.StartsWith("PROFORMA") = True Or Tabla.StartsWith("proforma") = True Then
            cmdanadir.Visible = False
        End If
        Dim TABLA99 As DataTable
        TABLA99 = New DataTable

        Try
            Dim CMD0 = New SqlCommand(query, cn)
            TABLA99 = New DataTable
            TABLA99.Load(CMD0.ExecuteReader())
            TABLA99.TableName = "TABLALECTURA"
            For Each rd As DataRow In TABLA99.Rows

                If IsDBNull(rd("CodColegiado")) = False Then
                    If rd("CodColegiado") <> 0 Then
                        F_RECEPTOR_Colegiado = rd("CodColegiado")
                        ' Both receptor checks run on the same row, so when CodColegiado and
                        ' FVCcliente are both non-zero the client branch runs second and wins.
                        F_RECEPTOR_CCC = LanzarSQL_String("Select cccargos from colegiados where CCOLEGIADO=" & F_RECEPTOR_Colegiado, "cn")
                        F_RECEPTOR_Cliente = 0
                    End If
                End If
                If IsDBNull(rd("FVCcliente")) = False Then
                    If rd("FVCcliente") <> 0 Then
                        F_RECEPTOR_Colegiado = 0
                        F_RECEPTOR_Cliente = rd("FVCcliente")
                        F_RECEPTOR_CCC = LanzarSQL_String("Select cccargos from clientes where ccliente=" & F_RECEPTOR_Cliente, "cn")
                    End If
                End If

                f_abono = rd("fvcabono")

                If IsDBNull(rd("FVCFormaPago")) = False Then
                    F_Factura_FormaPago = rd("FVCFormaPago")
                Else
                    F_Factura_FormaPago = "" 'por meter en base de datos
                End If
                F_Factura_Numero = rd("NumFact")
                F_Factura_Contabilizado = rd("FVCcontabilizada")
                F_Factura_Pendiente_Remesar = rd("RemesaElectronica")
                F_Factura_numfactcompleto = rd("numFactCompleto") & F_Factura_Numero
                ' Only the first 15 characters are compared, without regard to case, so any
                ' payment method that starts with this text counts as a direct debit.
                If UCase(Strings.Left(F_Factura_FormaPago, 15)) = UCase("Cargo en cuenta") Then
                    If F_Factura_Pendiente_Remesar = True Then
                        LBLREMESADA.Text = "Pendiente Remesar"
                    Else
                        LBLREMESADA.Text = "Remesada"
                        cmbNuevaFormaPago.Enabled = False
                        cmdRecalcular.Enabled = False
                        F_Guardar_Importe = False
                        F_Guardar_FormaPago = False
                    End If

                Else
                    LBLREMESADA.Visible = False
                End If
                If F_Factura_Contabilizado = True Then
                    LBLCONTABILIZADA.Text = "Contabilizada"
                    cmbNuevaFormaPago.Enabled = False
                    cmdRecalcular.Enabled = False
                    F_Guardar_Importe = False
                    F_Guardar_FormaPago = False
                    ' A posted invoice whose payment method is still "Pendiente" may have its
                    ' payment method changed again. The amount stays locked.
                    If F_Factura_FormaPago = "Pendiente" Then
                        cmbNuevaFormaPago.Enabled = True
                        F_Guardar_FormaPago = True
                    End If
                Else
                    LBLCONTABILIZADA.Text = "NO Contabilizada"
                End If
                ' i counts every row read. Rows past the sixth still add to total but fill no text
                ' boxes, because the Select has no other case.
                i = i + 1


                ' Worked example: IMPORTE 100, IVA 21, IRPF 15 gives iva 21 and irpf 15, so base
                ' is 100 + 21 - 15 = 106. Each part and the running total pass through Redondear.
                irpf = (rd("IMPORTE") * rd("IRPF")) / 100
                irpf = Redondear(irpf)
                iva = (rd("IMPORTE") * rd("IVA")) / 100
                iva = Redondear(iva)
                base = (rd("IMPORTE") + iva) - irpf
                base = Redondear(base)

                total = total + base
                total = Redondear(total)
                Select Case i
                    Case 1
                        txtClaveFactura1.Text = rd("FVCclave")
                        tc1_1.Text = rd("concepto")
                        tc1_2.Text = rd("FVCcuentacontable")
                        tc1_3.Text = rd("IMPORTE")
                        tc1_4.Text = rd("IVA")
                        tc1_5.Text = rd("IRPF")
                        tc1_6.Text = Format(base, "##,##0.00")
                    Case 2
                        txtClaveFactura2.Text = rd("FVCclave")
                        tc2_1.Text = rd("concepto")
                        tc2_2.Text = rd("FVCcuentacontable")
                        tc2_3.Text = rd("IMPORTE")
                        tc2_4.Text = rd("IVA")
                        tc2_5.Text = rd("IRPF")
                        tc2_6.Text = Format(base, "##,##0.00")
                    Case 3
                        txtClaveFactura3.Text = rd("FVCclave")
                        tc3_1.Text = rd("concepto")
                        tc3_2.Text = rd("FVCcuentacontable")
                        tc3_3.Text = rd("IMPORTE")
                        tc3_4.Text = rd("IVA")
                        tc3_5.Text = rd("IRPF")
                        tc3_6.Text = Format(base, "##,##0.00")
                    Case 4
                        txtClaveFactura4.Text = rd("FVCclave")
                        tc4_1.Text = rd("concepto")
                        tc4_2.Text = rd("FVCcuentacontable")
                        tc4_3.Text = rd("IMPORTE")
                        tc4_4.Text = rd("IVA")
                        tc4_5.Text = rd("IRPF")
                        tc4_6.Text = Format(base, "##,##0.00")
                    Case 5
                        txtClaveFactura5.Text = rd("FVCclave")
                        tc5_1.Text = rd("concepto")
                        tc5_2.Text = rd("FVCcuentacontable")
                        tc5_3.Text = rd("IMPORTE")
                        tc5_4.Text = rd("IVA")
                        tc5_5.Text = rd("IRPF")
                        tc5_6.Text = Format(base, "##,##0.00")
                    Case 6
                        txtClaveFactura6.Text = rd("FVCclave")
                        tc6_1.Text = rd("concepto")
                        tc6_2.Text = rd("FVCcuentacontable")
                        tc6_3.Text = rd("IMPORTE")
                        tc6_4.Text = rd("IVA")
                        tc6_5.Text = rd("IRPF")
                        tc6_6.Text = Format(base, "##,##0.00")
                End Select
            Next



            ' The table name has its quotes doubled before it goes into the query. The invoice
            ' number is the one taken from the last row. The newest remittance lines come first.
            Dim x2 As String = "select rclave,rlinea, RClavefactura, RFormaPago, Rbanco as Banco, RImporte as [Importe], RFechacreacion as [F.Venc], Rpagado as Pagado, Rfechapago as [F.Cobro], Rcobrocontabilizado as [Cont], Rfechacobrocontabilizado as [F.Cont],  RdevolucionPendiente as [Devuelto], RFechadevolucion as [F.Devol], Rconcepto1 as [Descripción], Rnumremesa as [N.Rem], anulado as [Anulado], rpendiente  from remesas where  rlinea='" & Replace(F_Tabla_Factura, "'", "''") & "' and rclavefactura=" & F_Factura_Numero & " ORDER BY RCLAVE desc"

            LlenarGrid(x2)

            TABLA99 = Nothing
            CMD0 = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-76", query & " " & Err.Description, "Cobros-Mostrar", False)
            ' Load runs after Mostrar and enables the save button again, so it is hidden.
            btn_guardar.Visible = False
            gridcobros.Enabled = False
            lblMensajes.Text = "Error al cargar la factura"
            lblMensajes.Visible = True
            Exit Sub
        End Try
        ' Recalcular runs outside the Try, only after the query has loaded, and it runs
        ' before MostrarConceptos hides unused rows. Empty rows count as zero.
        Recalcular()


        LBLFACTURA.Text = "Nº Factura " & F_Factura_Numero
        LBLCLIENTE.Text = "(" & F_Cliente_Codigo & ") " & F_Cliente_Nombre
        ' This overwrites the total that Recalcular wrote just before. The figure shown is the
        ' rounded sum from the query rows, not from the text boxes.
        TEXTTOTAL.Text = Format(total, "##,##0.00")
        txtFormaPago.Text = F_Factura_FormaPago
        MostrarConceptos(i)
        Dim z As DataGridViewRow
        Dim total_cobrados As Double
        ' If the grid columns follow the select order, cell 15 is Anulado and cell 5 is Importe.
        ' Rows that are not cancelled (False or empty) are added whether or not they are paid.
        ' Rows marked True are skipped.
        For Each z In gridcobros.Rows
            If z.Cells(15).Value.ToString <> "" Then
                If z.Cells(15).Value = False Then
                    total_cobrados = total_cobrados + z.Cells(5).Value
                    total_cobrados = FormatNumber(total_cobrados, 2)

                End If

            Else
                total_cobrados = total_cobrados + z.Cells(5).Value
                total_cobrados = FormatNumber(total_cobrados, 2)
            End If

        Next
        txttotalcobros.Text = total_cobrados & " €"

        ' Dividing the text by 1 turns it into a number through Visual Basic's implicit
        ' conversion. Math.Abs makes a negative (credit-note) total compare as positive. Example:
        ' total 106 and charges of 60 leave 46, shown in red.
        Dim T_falta As Object = Math.Round((Math.Abs(TEXTTOTAL.Text / 1)) - total_cobrados, 2)

        If T_falta > 0 Then
            txtfalta.ForeColor = Color.Red
            lblfalta.ForeColor = Color.Red

        End If
        txtfalta.Text = T_falta & " €"


    End Sub





    ''' <summary>
    ''' Hides every row numbered above numConceptos. It never makes a row visible, and the
    ''' txtClaveFactura boxes are not touched.
    ''' </summary>
    Private Sub MostrarConceptos(ByVal numConceptos As Integer)
        If numConceptos < 1 Then
            tc1_1.Visible = False
            tc1_2.Visible = False
            tc1_3.Visible = False
            tc1_4.Visible = False
            tc1_5.Visible = False
            tc1_6.Visible = False
        End If
        If numConceptos < 2 Then
            tc2_1.Visible = False
            tc2_2.Visible = False
            tc2_3.Visible = False
            tc2_4.Visible = False
            tc2_5.Visible = False
            tc2_6.Visible = False
        End If
        If numConceptos < 3 Then
            tc3_1.Visible = False
            tc3_2.Visible = False
            tc3_3.Visible = False
            tc3_4.Visible = False
            tc3_5.Visible = False
            tc3_6.Visible = False
        End If
        If numConceptos < 4 Then
            tc4_1.Visible = False
            tc4_2.Visible = False
            tc4_3.Visible = False
            tc4_4.Visible = False
            tc4_5.Visible = False
            tc4_6.Visible = False
        End If
        If numConceptos < 5 Then
            tc5_1.Visible = False
            tc5_2.Visible = False
            tc5_3.Visible = False
            tc5_4.Visible = False
            tc5_5.Visible = False
            tc5_6.Visible = False
        End If
        If numConceptos < 6 Then
            tc6_1.Visible = False
            tc6_2.Visible = False
            tc6_3.Visible = False
            tc6_4.Visible = False
            tc6_5.Visible = False
            tc6_6.Visible = False
        End If
    End Sub

    Private Sub cmdCalculoAcreditado_CuentaContable_Click(sender As Object, e As EventArgs) Handles cmdRecalcular.Click
        ' The recalculate button reruns the same text-box recalculation that Mostrar runs after
        ' loading.
        Recalcular()
    End Sub

    ''' <summary>
    ''' Works only from what is on screen, so it picks up edits the user made to amount, IVA or IRPF
    ''' in any of the six rows.
    ''' </summary>
    Private Sub Recalcular()
        Dim cuentaCont As Double
        Dim iva As Double
        Dim irpf As Double
        Dim columnaCuentaContable As String
        Dim valorIVA As String
        Dim valorIRPF As String
        Dim total As Double = 0
        Dim b As Double
        For x As Integer = 1 To 6
            ' The lookup by name finds only direct children of the form. Each row's tcX_3 to tcX_6
            ' controls must exist under those names, or the .Text reads below fail on Nothing.
            Dim columnaImporte As Control = Me.Controls("tc" & x & "_3")
            Dim columnaiva As Control = Me.Controls("tc" & x & "_4")
            Dim columnairpf As Control = Me.Controls("tc" & x & "_5")
            Dim columnabase As Control = Me.Controls("tc" & x & "_6")
            ' Points become commas before the implicit string-to-Double conversion below, which
            ' follows the current culture. Blank boxes skip the conversion and stay 0.
            columnaCuentaContable = Replace(columnaImporte.Text, ".", ",")
            valorIVA = Replace(columnaiva.Text, ".", ",")
            valorIRPF = Replace(columnairpf.Text, ".", ",")
            cuentaCont = 0
            iva = 0
            irpf = 0
            If columnaImporte.Text <> "" Then
                cuentaCont = (columnaCuentaContable)
            End If
            If columnaiva.Text <> "" Then
                iva = (valorIVA)
            End If
            If columnairpf.Text <> "" Then
                irpf = (valorIRPF)
            End If
            ' Unlike Mostrar, the line is not rounded part by part. Example: 100 with IVA 21 and
            ' IRPF 15 gives 100 + 21 - 15 = 106.00.
            b = cuentaCont + (cuentaCont * iva / 100) - (cuentaCont * irpf / 100)
            columnabase.Text = Format(b, "##,##0.00")
            total = total + b
            ' Writing the parsed values back normalises the boxes. Empty rows therefore show 0.00,
            ' and the amount is written without group separators.
            columnaImporte.Text = Format(cuentaCont, "0.00")
            columnaiva.Text = Format(iva, "##,##0.00")
            columnairpf.Text = Format(irpf, "##,##0.00")
        Next
        TEXTTOTAL.Text = Format(total, "##,##0.00")

    End Sub

    Private Sub LBLTOTAL_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub tton2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ' Closes the form with no check for unsaved changes.
        Me.Close()
    End Sub
End Class

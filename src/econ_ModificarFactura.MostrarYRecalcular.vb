Imports System.Data.SqlClient
Partial Public Class econ_ModificarFactura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the invoice that query returns, one line per row (up to six), and its header: the
    ''' receiver, the payment method, whether it is booked or remitted, paid and its delegation.
    ''' A booked or remitted invoice keeps its amounts, as in econ_Cobros_v2.Mostrar.
    ''' </summary>
    Public Sub Mostrar(ByVal query As String, ByVal codigo As String, ByVal nombre As String, ByVal Tabla As String)
        ' i counts the rows read and picks the slot each one fills. Rows past the sixth still
        ' update the header fields but get no slot.
        Dim i As Integer = 0
        F_Cliente_Nombre = nombre
        F_Cliente_Codigo = codigo
        F_Tabla_Factura = Tabla
        ' All six slots are cleared first, so a reload with fewer lines leaves nothing behind from
        ' the previous invoice.
        For x As Integer = 1 To 6
            For c As Integer = 1 To 6
                Me.Controls("tc" & x & "_" & c).Text = ""
            Next
            Me.Controls("txtClaveFactura" & x).Text = ""
            Me.Controls("txtProy_" & x).Text = ""
            Me.Controls("txtDel_" & x).Text = ""
        Next
        Try
            Dim cmd As New SqlCommand(query, cn)
            Dim lectura As New DataTable
            lectura.Load(cmd.ExecuteReader())
            For Each rd As DataRow In lectura.Rows
                ' When a row has both a colegiado and a client, the client check runs second and
                ' wins, and the direct-debit account comes from whichever receiver is kept.
                If Not IsDBNull(rd("CodColegiado")) AndAlso rd("CodColegiado") <> 0 Then
                    F_RECEPTOR_Colegiado = rd("CodColegiado")
                    F_RECEPTOR_Cliente = 0
                    F_RECEPTOR_CCC = LanzarSQL_String("Select cccargos from colegiados where CCOLEGIADO=" & F_RECEPTOR_Colegiado, "cn")
                End If
                If Not IsDBNull(rd("FVCcliente")) AndAlso rd("FVCcliente") <> 0 Then
                    F_RECEPTOR_Colegiado = 0
                    F_RECEPTOR_Cliente = rd("FVCcliente")
                    F_RECEPTOR_CCC = LanzarSQL_String("Select cccargos from clientes where ccliente=" & F_RECEPTOR_Cliente, "cn")
                End If
                ' Header fields are rewritten from every row, so the values from the last row read
                ' are the ones that remain.
                If Not IsDBNull(rd("FVCFormaPago")) Then F_Factura_FormaPago = rd("FVCFormaPago") Else F_Factura_FormaPago = ""
                F_Factura_Numero = rd("NumFact")
                ' A null booking or remittance flag counts as False.
                F_Factura_Contabilizado = Not IsDBNull(rd("FVCcontabilizada")) AndAlso rd("FVCcontabilizada")
                F_Factura_Pendiente_Remesar = Not IsDBNull(rd("RemesaElectronica")) AndAlso rd("RemesaElectronica")
                chkPagado.Checked = Not IsDBNull(rd("pagado")) AndAlso rd("pagado")
                ' A department of '0' means none and leaves txtDelegacion as it was.
                If Not IsDBNull(rd("departamento")) AndAlso CStr(rd("departamento")) <> "0" Then txtDelegacion.Text = rd("departamento")
                i = i + 1
                If i <= 6 Then
                    Me.Controls("txtClaveFactura" & i).Text = rd("FVCclave")
                    Me.Controls("tc" & i & "_1").Text = rd("concepto") & ""
                    Me.Controls("tc" & i & "_2").Text = rd("FVCcuentacontable") & ""
                    Me.Controls("tc" & i & "_3").Text = rd("IMPORTE")
                    Me.Controls("tc" & i & "_4").Text = rd("IVA")
                    Me.Controls("tc" & i & "_5").Text = rd("IRPF")
                    ' Project '0' is how btn_guardar_Click stores no project, so it is shown as an
                    ' empty box here.
                    If Not IsDBNull(rd("proyecto")) AndAlso CStr(rd("proyecto")) <> "0" Then Me.Controls("txtProy_" & i).Text = rd("proyecto")
                    If Not IsDBNull(rd("departamento")) Then Me.Controls("txtDel_" & i).Text = rd("departamento")
                End If
            Next
            ' Only the first 15 characters are compared, ignoring case, so stored texts such as
            ' "Cargo en cuenta: " followed by the account still match.
            If UCase(Strings.Left(F_Factura_FormaPago, 15)) = UCase("Cargo en cuenta") Then
                LBLREMESADA.Visible = True
                ' For direct debit, a RemesaElectronica still set means not yet remitted. Once it
                ' is cleared, editing is locked just as for a booked invoice.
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
                chknocontabilizar.Text = "Volver a contabilizar"
                cmbNuevaFormaPago.Enabled = False
                cmdRecalcular.Enabled = False
                F_Guardar_Importe = False
                F_Guardar_FormaPago = False
            Else
                LBLCONTABILIZADA.Text = "NO Contabilizada"
            End If
            lectura = Nothing
            cmd = Nothing
        Catch ex As Exception
            ' On failure the error is logged with the query, the slots stay cleared, and the
            ' labels below show whatever the fields already held.
            AlmacenarERROR("Incidencia-76", query & " " & ex.Message, "econ_ModificarFactura-Mostrar", False)
        End Try

        Recalcular()
        LBLFACTURA.Text = "Nº Factura " & F_Factura_Numero
        LBLCLIENTE.Text = "(" & F_Cliente_Codigo & ") " & F_Cliente_Nombre
        txtFormaPago.Text = F_Factura_FormaPago
    End Sub

    ''' <summary>
    ''' Rebuilds each line total as base plus IVA minus IRPF from the boxes and writes the invoice
    ''' total. Example: base 100, IVA 21 and IRPF 15 give 106,00.
    ''' </summary>
    Private Sub Recalcular()
        Dim total As Double = 0
        For x As Integer = 1 To 6
            Dim cajaImporte As Control = Me.Controls("tc" & x & "_3")
            Dim cajaIva As Control = Me.Controls("tc" & x & "_4")
            Dim cajaIrpf As Control = Me.Controls("tc" & x & "_5")
            ' A slot with an empty amount box keeps its total box as it was and adds nothing to
            ' the invoice total.
            If cajaImporte.Text <> "" Then
                ' Val reads up to the first character it cannot use, so after the comma-to-dot
                ' change 12,50 reads as 12.5, and empty or non-numeric text reads as 0.
                Dim importe As Double = Val(Replace(cajaImporte.Text, ",", "."))
                Dim iva As Double = If(cajaIva.Text <> "", Val(Replace(cajaIva.Text, ",", ".")), 0)
                Dim irpf As Double = If(cajaIrpf.Text <> "", Val(Replace(cajaIrpf.Text, ",", ".")), 0)
                Dim linea As Double = importe + (importe * iva / 100) - (importe * irpf / 100)
                Me.Controls("tc" & x & "_6").Text = Format(linea, "##,##0.00")
                total = total + linea
            End If
        Next
        TEXTTOTAL.Text = Format(total, "##,##0.00")
    End Sub

End Class

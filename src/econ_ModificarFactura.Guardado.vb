Imports System.Data.SqlClient
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO 'Binarios, Path, Stream, File...
Imports Newtonsoft.Json 'libreria Newtonsoft.Json.dll   https://www.newtonsoft.com/json
Imports Newtonsoft.Json.Linq
Imports System.Windows.Forms 'Clipboard
Imports System.Text.RegularExpressions 'Para analizar la respuesta del servidor
Imports System.Globalization
Partial Public Class econ_ModificarFactura
    Inherits System.Windows.Forms.Form

    'Para modificar el importe en lineas que lo permita

    Private Sub btn_guardar_Click(sender As Object, e As EventArgs) Handles btn_guardar.Click
        Dim SQL As String
        Dim NuevoValor
        Dim NumRemesa

        ' The message starts empty so that the first failure sticks: each later success only
        ' writes "Guardado Correctamente" if the label is still empty, while any error overwrites
        ' it.
        lblMensajes.Text = ""
        'Actualizamos los importes '-----------------------------------------------------------------
        For lp As Integer = 1 To 6  'HARDCODE
            ' Each of the six slots maps to controls named by its index: tcN_3, tcN_4 and tcN_5
            ' hold amount, IVA and IRPF, txtClaveFacturaN holds the row key, and txtProy_N holds
            ' the project.
            Dim txtImporte1 As Control
            Dim txtIvaP1 As Control
            Dim txtIrpfP1 As Control

            Dim lblClave As Control
            Dim lblProyecto As Control

            txtImporte1 = Me.Controls("tc" + lp.ToString + "_3")
            txtIvaP1 = Me.Controls("tc" + lp.ToString + "_4")
            txtIrpfP1 = Me.Controls("tc" + lp.ToString + "_5")

            lblClave = Me.Controls("txtClaveFactura" + lp.ToString)
            lblProyecto = Me.Controls("txtProy_" + lp.ToString)
            ' Only slots with a numeric key are written. Empty slots, which Mostrar clears to
            ' empty text, fail IsNumeric and are skipped.
            If IsNumeric(lblClave.Text) = True Then
                Dim cambiarImporte As String
                ' Commas become dots so that text typed with a decimal comma, such as 12,50,
                ' reaches NumeroSQL as 12.50, which it can parse.
                cambiarImporte = Replace(txtImporte1.Text, ",", ".")
                Dim cambiarIva As String
                cambiarIva = Replace(txtIvaP1.Text, ",", ".")
                Dim cambiarIrpf As String
                cambiarIrpf = Replace(txtIrpfP1.Text, ",", ".")
                ' Mostrar clears this flag for booked invoices and for direct-debit invoices
                ' already remitted. Then only the refusal message is set for the slot, and the
                ' steps after the loop still run.
                If F_Guardar_Importe = True Then
                    ' NumeroSQL both validates each value and rewrites it by reference into
                    ' invariant form, so the UPDATE receives a plain number. If any of the three
                    ' fails, this slot is skipped and the error message is set.
                    If Not (NumeroSQL(cambiarImporte) AndAlso NumeroSQL(cambiarIva) AndAlso NumeroSQL(cambiarIrpf)) Then
                        lblMensajes.Text = "Error al guardar"
                    Else
                        ' An empty project is stored as '0', the same value Mostrar treats as no
                        ' project when it fills txtProy_N.
                        If lblProyecto.Text <> "" Then
                            SQL = "UPDATE " + F_Tabla_Factura + " SET proyecto ='" + Replace(lblProyecto.Text, "'", "''") + "', " _
                            & "IMPORTE=" + cambiarImporte + ", " _
                            & "IVA=" + cambiarIva + ", " _
                            & "irpf=" + cambiarIrpf + "   WHERE fvcclave=" + lblClave.Text
                        Else
                            SQL = "UPDATE " + F_Tabla_Factura + " SET proyecto ='0', " _
                            & "IMPORTE=" + cambiarImporte + ", " _
                            & "IVA=" + cambiarIva + ", " _
                            & "irpf=" + cambiarIrpf + "   WHERE fvcclave=" + lblClave.Text
                        End If
                        ' A count above 0 is taken as success; anything else is reported as a
                        ' failure.
                        If LanzarSQL(SQL, "cn") > 0 Then
                            If lblMensajes.Text = "" Then lblMensajes.Text = "Guardado Correctamente"
                        Else
                            lblMensajes.Text = "Error al guardar"
                        End If
                    End If
                Else
                    lblMensajes.Text = "NO se puede guardar un cambio de importe"
                End If

            End If
        Next
        ' The paid flag, the delegation and the booking flag are written by invoice number, so
        ' every line of the invoice receives the same value.
        Dim pagado As Long
        If chkPagado.Checked = True Then
            pagado = 1
        Else
            pagado = 0
        End If
        'pagada'----
        SQL = "UPDATE " + F_Tabla_Factura + " SET pagado=" + pagado.ToString + "   WHERE numfact=" + F_Factura_Numero
        If LanzarSQL(SQL, "cn") > 0 Then
            If lblMensajes.Text = "" Then lblMensajes.Text = "Guardado Correctamente"
        Else
            lblMensajes.Text = "Error al guardar"
        End If

        'Delegacion---
        If txtDelegacion.Text <> "" Then
            SQL = "UPDATE " + F_Tabla_Factura + " SET departamento='" + Replace(txtDelegacion.Text, "'", "''") + "'   WHERE numfact=" + F_Factura_Numero
            If LanzarSQL(SQL, "cn") > 0 Then
                If lblMensajes.Text = "" Then lblMensajes.Text = "Guardado Correctamente"
            Else
                lblMensajes.Text = "Error al guardar"
            End If
        Else
            ' An empty delegation is stored as '0', which Mostrar skips when it fills
            ' txtDelegacion.
            SQL = "UPDATE " + F_Tabla_Factura + " SET departamento='0'   WHERE numfact=" + F_Factura_Numero
            If LanzarSQL(SQL, "cn") > 0 Then
                If lblMensajes.Text = "" Then lblMensajes.Text = "Guardado Correctamente"
            Else
                lblMensajes.Text = "Error al guardar"
            End If
        End If

        'No contabilizar
        If chknocontabilizar.Checked = True Then
            Dim contabilizar As Long
            ' The checkbox text gives the direction. Mostrar sets it to "Volver a contabilizar"
            ' for a booked invoice, so checking it there stores 0; on any other invoice, checking
            ' it stores 1.
            If chknocontabilizar.Text <> "Volver a contabilizar" Then
                contabilizar = 1
            Else
                contabilizar = 0
            End If

            'actualizamos en la factura 
            SQL = "UPDATE " + F_Tabla_Factura + " SET fvccontabilizada=" + contabilizar.ToString + "   WHERE numfact=" + F_Factura_Numero
            If LanzarSQL(SQL, "cn") > 0 Then
                If lblMensajes.Text = "" Then lblMensajes.Text = "Guardado Correctamente"
            Else
                lblMensajes.Text = "Error al guardar"
            End If

        End If

        'Se cambia titular
        Dim Vsql As String = ""
        ' The titular change runs only when codtitular has a code, which
        ' cmbtitular_SelectedIndexChanged fills with the text before the first hyphen of the
        ' chosen entry.
        If codtitular.Text <> "" Then
            If ckcolegiado.Checked = True Then
                ' For a colegiado, the official number shown in the list is translated to the
                ' internal ccolegiado key. That key then replaces the receiver, and the client is
                ' set to 0.
                NuevoValor = LanzarSQL_String("select ccolegiado from colegiados where ccolegiadooficial='" + Replace(codtitular.Text, "'", "''") + "'", "cn")
                SQL = "UPDATE " & F_Tabla_Factura & " SET codcolegiado=" & NuevoValor & ", fvccliente=0 WHERE numfact=" & F_Factura_Numero
                If LanzarSQL(SQL, "cn") > 0 Then
                Else
                    lblMensajes.Text = "Error al guardar"
                End If
                'Verificamos si esta remesada
                NumRemesa = LanzarSQL_Long("select rclave from remesas where  rclavefactura=" + F_Factura_Numero + " and rlinea='" + F_Tabla_Factura + "'", "cn")
                ' A non-zero rclave means this invoice already has a remittance row for this
                ' table. That row's origin is moved to the new titular so both records stay in
                ' step.
                If NumRemesa <> 0 Then
                    Vsql = "select rclave from remesas where rclavefactura=" + F_Factura_Numero + " and rlinea='" + F_Tabla_Factura + "'"
                    SQL = "UPDATE remesas SET rorigenoficial='" & Replace(codtitular.Text, "'", "''") & "',rorigen=" & NuevoValor & ", rcliente=0 WHERE rclavefactura=" & F_Factura_Numero & " and rlinea='" & F_Tabla_Factura & "'"
                    If LanzarSQL(SQL, "cn") > 0 Then
                    Else
                        lblMensajes.Text = "Error al guardar"
                    End If

                End If

            End If

            ' Each checkbox handler unchecks the other box, so at most one of these two branches
            ' runs per save.
            If ckcliente.Checked = True Then
                Dim codCliente As Long
                ' The client code must parse as an integer under invariant rules. For example, "
                ' 42 " is trimmed and gives 42, while "42-A" is rejected and only the error
                ' message is set.
                If Long.TryParse(codtitular.Text.Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture, codCliente) Then
                    SQL = "UPDATE " + F_Tabla_Factura + " SET codcolegiado=0,fvccliente=" + codCliente.ToString(CultureInfo.InvariantCulture) + " WHERE numfact=" + F_Factura_Numero
                    If LanzarSQL(SQL, "cn") > 0 Then
                    Else
                        lblMensajes.Text = "Error al guardar"
                    End If
                    'Verificamos si esta remesada
                    NumRemesa = LanzarSQL_Long("select rclave from remesas where  rclavefactura=" + F_Factura_Numero + " and rlinea='" + F_Tabla_Factura + "'", "cn")
                    If NumRemesa <> 0 Then
                        ' For a client, the remittance row drops its colegiado origin, storing '0'
                        ' and 0, and takes the client code instead.
                        SQL = "UPDATE remesas SET rorigenoficial='0',rorigen=0, rcliente=" + codCliente.ToString(CultureInfo.InvariantCulture) + " WHERE rclavefactura=" + F_Factura_Numero + " and rlinea='" + F_Tabla_Factura + "'"
                        If LanzarSQL(SQL, "cn") > 0 Then
                        Else
                            lblMensajes.Text = "Error al guardar"
                        End If
                    End If
                Else
                    lblMensajes.Text = "Error al guardar"
                End If
            End If

        End If

        'contrato
        If TB_NContrato1.Text <> "" Then
            If TB_NContrato2.Text <> "" Then
                ' The expedient code is C-, the first part, a slash, then the second part padded
                ' to five digits. For example, parts 1234 and 17 give C-1234/00017.
                Dim codexpediente As String = "C-" + TB_NContrato1.Text + "/" + TB_NContrato2.Text.PadLeft(5, "0"c) + ""
                Dim codigoContrato As Long = LanzarSQL_Long("select ncontrato from contratos where codexpediente='" + Replace(codexpediente, "'", "''") + "'", "cn")
                ' A lookup result of 0 is taken as no matching contract, and the invoice keeps its
                ' current contract.
                If codigoContrato <> 0 Then
                    SQL = "UPDATE " + F_Tabla_Factura + " SET numcontrato=" + codigoContrato.ToString + " WHERE numfact=" + F_Factura_Numero
                    If LanzarSQL(SQL, "cn") > 0 Then
                    Else
                        lblMensajes.Text = "No existe el contrato"
                    End If
                Else
                    lblMensajes.Text = "No existe el contrato"
                End If

            End If
        End If
        'Si se contabilizo, se avisa de que hay que desmantar contabilidad
        If LBLCONTABILIZADA.Text = "Contabilizada" And chknocontabilizar.Checked = False Then
            MsgBox("Revisar cobro y modificar contabilidad")
        End If
        'fin contrato
        lblMensajes.Visible = True

        ' Recalcular works on the boxes as edited. Mostrar then reloads the invoice from the
        ' database, clearing and refilling every slot and recalculating again, so the form ends up
        ' showing what was stored.
        Call Recalcular()
        ' Lines are reloaded by ascending amount, the same order EliminarConcepto uses, so a line
        ' can change slot after a save.
        SQL = "Select * from " + F_Tabla_Factura + " where numfact=" + F_Factura_Numero + " order by importe asc"
        Mostrar(SQL, F_Cliente_Codigo, F_Cliente_Nombre, F_Tabla_Factura)

    End Sub

    ''' <summary>
    ''' Parses with invariant culture and float style, so 12.50 and 1e2 are accepted but 12,50 is
    ''' not. On success, texto is replaced by the canonical form, so 1e2 becomes 100 and " 5 "
    ''' becomes 5.
    ''' </summary>
    Private Function NumeroSQL(ByRef texto As String) As Boolean
        Dim valor As Decimal
        If Not Decimal.TryParse(texto, NumberStyles.Float, CultureInfo.InvariantCulture, valor) Then
            Return False
        End If
        texto = valor.ToString(CultureInfo.InvariantCulture)
        Return True
    End Function

    ''' <summary>
    ''' Builds the SET fragment for a new payment method in F_Modificado_FormaPago. The fragment is
    ''' reset first, so a rejected direct debit leaves it empty.
    ''' </summary>
    Private Sub cmbNuevaFormaPago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbNuevaFormaPago.SelectedIndexChanged
        F_Modificado_FormaPago = ""
        lblCargoCuenta.Visible = False
        Select Case UCase(cmbNuevaFormaPago.Text)
            Case "CARGO EN CUENTA"
                ' F_RECEPTOR_CCC is loaded by Mostrar for the current receiver, and the text
                ' "NULL" is taken to mean the receiver has no account.
                If F_RECEPTOR_CCC = "NULL" Then
                    lblCargoCuenta.Text = cmbNuevaFormaPago.Text + ": " + "!Forma de pago inválida¡ No dispone de cuenta cargo"
                    lblCargoCuenta.Visible = True
                    lblCargoCuenta.ForeColor = Color.Red
                    F_Modificado_FormaPago = ""
                Else
                    'mostraos
                    lblCargoCuenta.Text = cmbNuevaFormaPago.Text + ": " + F_RECEPTOR_CCC
                    lblCargoCuenta.Visible = True
                    ' The stored text repeats what the label shows, the method followed by the
                    ' account, and the fragment marks the invoice for electronic remittance.
                    F_Modificado_FormaPago = " RemesaElectronica=1, fvcFormaPago= '" + cmbNuevaFormaPago.Text + ": " + F_RECEPTOR_CCC + "' "
                End If
            Case Else
                ' Any method other than direct debit clears the electronic remittance mark and
                ' stores just the chosen text.
                F_Modificado_FormaPago = " RemesaElectronica=0, fvcFormaPago= '" + cmbNuevaFormaPago.Text + "' "
        End Select

    End Sub


    Private Sub chkPagado_CheckedChanged(sender As Object, e As EventArgs) Handles chkPagado.CheckedChanged
        btn_guardar.Enabled = True
    End Sub

    ''' <summary>
    ''' Checking this box fills cmbtitular with colegiados, clears the current choice and unchecks
    ''' the client box. Unchecking it leaves the list as it was.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles ckcolegiado.CheckedChanged
        If ckcolegiado.Checked = True Then
            cmbtitular.SelectedValue = Nothing
            cmbtitular.Text = Nothing

            Dim SQL = "Select nombre,ccolegiadooficial from colegiados order by nombre"
            Dim cmd As SqlCommand = New SqlCommand(SQL, cn)
            Dim dr As SqlDataReader
            Dim dt As DataTable = New DataTable
            Dim NewRow As DataRow
            cmbtitular.Items.Clear()
            dr = cmd.ExecuteReader
            dt.Load(dr)
            For Each NewRow In dt.Rows
                ' Each entry starts with the code, then a hyphen, which
                ' cmbtitular_SelectedIndexChanged splits off into codtitular.
                cmbtitular.Items.Add(NewRow(1) & "-" & NewRow(0))
            Next
            dt = Nothing
            cmd = Nothing
            ckcliente.Checked = False
        End If
    End Sub

    Private Sub ckcliente_CheckedChanged(sender As Object, e As EventArgs) Handles ckcliente.CheckedChanged
        If ckcliente.Checked = True Then
            cmbtitular.SelectedValue = Nothing
            cmbtitular.Text = Nothing

            Dim SQL = "Select nombre,ccliente from clientes order by nombre"
            Dim cmd As SqlCommand = New SqlCommand(SQL, cn)
            Dim dr As SqlDataReader
            Dim dt As DataTable = New DataTable
            Dim NewRow As DataRow
            cmbtitular.Items.Clear()
            dr = cmd.ExecuteReader
            dt.Load(dr)
            For Each NewRow In dt.Rows
                ' Clients use the same code-hyphen-name entry format as colegiados, so the same
                ' split works for both lists.
                cmbtitular.Items.Add(NewRow(1) & "-" & NewRow(0))
            Next
            dt = Nothing
            cmd = Nothing
            ckcolegiado.Checked = False
        End If
    End Sub

    Private Sub cmbtitular_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbtitular.SelectedIndexChanged
        cmdRecalcular.Enabled = True
        btn_guardar.Enabled = True
        Dim titular As Object()
        ' Only the part before the first hyphen is kept, so "123-Name" puts 123 in codtitular.
        titular = Split(cmbtitular.Text, "-")
        codtitular.Text = titular(0)
    End Sub

    Private Sub TB_NContrato1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TB_NContrato1.KeyPress
        ' Keys that are neither digits nor control keys such as backspace are discarded, so typing
        ' can put only digits in the first contract part.
        If Not IsNumeric(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If

    End Sub


    ''' <summary>
    ''' Deletes one invoice line by its row key after confirmation, then reloads the invoice so the
    ''' remaining lines move up into the first slots.
    ''' </summary>
    Sub EliminarConcepto(clave As String)
        Dim SQL As String
        Dim SQL_Mostrar As String
        SQL_Mostrar = "Select * from " + F_Tabla_Factura + " where numfact=" + F_Factura_Numero + " order by importe asc"
        If MsgBoxResult.Ok = MsgBox("¿Desea eliminar el concepto?", MsgBoxStyle.OkCancel) Then
            Dim claveConcepto As Long
            ' An empty or non-numeric key, such as the key of an empty slot, stops here before any
            ' SQL is built.
            If Not Long.TryParse(clave.Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture, claveConcepto) Then
                MsgBox("No se pudo eliminar el concepto")
                Exit Sub
            End If
            SQL = "Delete from " + F_Tabla_Factura + " where FVCclave=" + claveConcepto.ToString(CultureInfo.InvariantCulture)
            If LanzarSQL(SQL, "cn") > 0 Then
                Mostrar(SQL_Mostrar, F_Cliente_Codigo, F_Cliente_Nombre, F_Tabla_Factura)
            Else
                MsgBox("No se pudo eliminar el concepto")
            End If
        Else
            MsgBox("No se elimino el concepto")
        End If

    End Sub

    ''' <summary>
    ''' Each delete button passes the key held in its own slot's txtClaveFactura box.
    ''' </summary>
    Private Sub btnEliminar_1_Click(sender As Object, e As EventArgs) Handles btnEliminar_1.Click
        EliminarConcepto(txtClaveFactura1.Text)

    End Sub

    Private Sub btnEliminar_2_Click(sender As Object, e As EventArgs) Handles btnEliminar_2.Click
        EliminarConcepto(txtClaveFactura2.Text)

    End Sub

    Private Sub btnEliminar_3_Click(sender As Object, e As EventArgs) Handles btnEliminar_3.Click
        EliminarConcepto(txtClaveFactura3.Text)

    End Sub

    Private Sub btnEliminar_4_Click(sender As Object, e As EventArgs) Handles btnEliminar_4.Click
        EliminarConcepto(txtClaveFactura4.Text)

    End Sub

    Private Sub btnEliminar_5_Click(sender As Object, e As EventArgs) Handles btnEliminar_5.Click
        EliminarConcepto(txtClaveFactura5.Text)

    End Sub

    Private Sub btnEliminar_6_Click(sender As Object, e As EventArgs) Handles btnEliminar_6.Click
        EliminarConcepto(txtClaveFactura6.Text)

    End Sub


End Class

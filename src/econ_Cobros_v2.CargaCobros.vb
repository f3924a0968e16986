Imports System.Data.SqlClient
Imports System.Data
Imports System.Windows.Forms

Partial Public Class econ_Cobros_v2
    Inherits System.Windows.Forms.Form

    Public Sub LlenarGrid(ByVal query)
        Dim total As Double
        Dim form, ban As Object

        Cursor = Cursors.WaitCursor

        Try

            ' Administrators can edit the remittance number.
            If G_Nivel_Administrador = True Then gridcobros.Columns("nrem").ReadOnly = False

            gridcobros.Visible = True

            ' The payment-method and bank lists are filled only on the first call, while they are
            ' still empty. Later calls reuse them, so changes to f_abono or the province prefix
            ' after the first fill are not picked up.
            If formapago.Items.Count <= 0 Then
                ' When f_abono is True, "Cargo Cuenta Bancaria" is left out of the payment
                ' methods.
                If f_abono = True Then
                Else
                    formapago.Items.Add("Cargo Cuenta Bancaria")
                End If
                formapago.Items.Add("Transferencia")
                formapago.Items.Add("Paypal")
                formapago.Items.Add("TPV Virtual")
                formapago.Items.Add("TPV Físico")
                formapago.Items.Add("Caja")
                formapago.Items.Add("Talón")
                ' GR gets "Saldo Histórico" in place of "XCuenta Personal".
                If G_ProvinciaColegio_Prefijo = "GR" Then
                    formapago.Items.Add("Saldo Histórico")
                Else
                    formapago.Items.Add("XCuenta Personal")
                End If
                If G_ProvinciaColegio_Prefijo = "AL" Then
                    formapago.Items.Add("Compensación COATEC")
                    formapago.Items.Add("Compensación FUNDACIÓN")
                    formapago.Items.Add("Compensación COLEGIO")
                End If
                If G_ProvinciaColegio_Prefijo = "TE" Then formapago.Items.Add("Caja La Palma")
                If G_ProvinciaColegio_Prefijo = "AS" Then formapago.Items.Add("Caja Gijón")

                banco.Items.Add("-")
                With New SqlCommand("Select gbbanco from bancos order by gbbanco", cn)
                    Dim tablabancos As New DataTable
                    Try
                        tablabancos.Load(.ExecuteReader)
                        For Each filabanco As DataRow In tablabancos.Rows
                            If Not IsDBNull(filabanco("gbbanco")) Then
                                banco.Items.Add(filabanco("gbbanco"))
                            End If
                        Next
                    Catch ex As Exception
                        ' If the banks fail to load, the error is logged and the grid still fills,
                        ' with only "-" to choose from.
                        funcionesGenerales.AlmacenarERROR("Incidencia-M1", ex.Message, "econ_NuevaFactura_ComboBancos", False)
                    End Try
                End With
            End If

            gridcobros.Columns("importe").DefaultCellStyle.Format = "###,##0.00"

            gridcobros.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

            gridcobros.Columns("fvenc").DefaultCellStyle.Format = "d"

            gridcobros.Columns("fcobro").DefaultCellStyle.Format = "d"

            gridcobros.Columns("fcont").DefaultCellStyle.Format = "d"

            gridcobros.Columns("fdevol").DefaultCellStyle.Format = "d"

            ' Existing rows are cleared so that calling this again replaces the list instead of
            ' appending to it.
            gridcobros.Rows.Clear()

            With New SqlCommand(query, cn)
                Dim tabladatos As New System.Data.DataTable
                tabladatos.Load(.ExecuteReader)
                For Each filadatos As DataRow In tabladatos.Rows
                    ' A null payment method shows as "Cargo Cuenta Bancaria", even when f_abono
                    ' kept that option out of the list.
                    If IsDBNull(filadatos("rformapago")) Then
                        form = "Cargo Cuenta Bancaria"
                    Else
                        form = filadatos("rformapago")
                    End If
                    ' A null bank shows as "-", matching the first item added to the bank list.
                    If IsDBNull(filadatos("banco")) Then
                        ban = "-"
                    Else
                        ban = filadatos("banco")
                    End If
                    ' Values are passed by position, so they must follow the grid's column order
                    ' (rclave through rpendiente). The query must also return every column name
                    ' used here.
                    gridcobros.Rows.Add(filadatos("rclave"), filadatos("rlinea"), filadatos("Rclavefactura"), form, ban, filadatos("importe"), filadatos("f.venc"), filadatos("pagado"), filadatos("F.cobro"), filadatos("cont"), filadatos("f.cont"), filadatos("devuelto"), filadatos("F.Devol"), filadatos("Descripción"), filadatos("N.Rem"), filadatos("anulado"), filadatos("rpendiente"))
                Next
                ' Column 5 is the amount. The running total is rounded to two decimals after each
                ' addition.
                For Each fila As DataGridViewRow In gridcobros.Rows
                    total += fila.Cells(5).Value
                    total = FormatNumber(total, 2)
                Next
            End With

        Catch ex As Exception
            ' Any failure is logged and swallowed, so the grid keeps the rows added before the
            ' error and the cursor is still restored.
            funcionesGenerales.AlmacenarERROR("Incidencia-11", ex.Message, "econ_Cobros_LlenarGridcobros", False)
        End Try
        Cursor = Cursors.Default
    End Sub

    Private Sub econ_Cobros_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
    End Sub
    Private Sub econ_Cobros_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dispose()
    End Sub
    Private Sub econ_Cobros_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        txttotalvenci.Visible = True
        lbltotalvenci.Visible = True

        btn_guardar.Enabled = True

        ToolTip1.SetToolTip(Me.cmdanadir, "¡ NUEVA FUNCIONALIDAD ! primero escriba el nº de cobros a insertar y luego clic en +")
        ToolTip1.SetToolTip(Me.txttotalvenci, "¡ NUEVA FUNCIONALIDAD ! primero escriba el nº de cobros a insertar y luego clic en +")

    End Sub

End Class

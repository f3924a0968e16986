' Saves a batch of invoice lines under one new invoice number and then records a single collection
' entry for their combined total. Every element of the array becomes a row in the table named by
' the first element's RLinea. The number is one above that table's highest numfact, read once
' before the first insert. Each row is written as soon as it is filled, through an adapter whose
' insert command comes from a SqlCommandBuilder on the shared connection cn. A REMESAS row then
' records the VAT-inclusive sum. The function returns a status message and logs any exception.
Imports System.Data.SqlClient
Partial Module listadosgenerales

    Public Function fCrearNuevaFactura(factura() As class_Nueva_Factura) As String
        ' Records how far the work got, so the error message can name the last step reached; on
        ' success it is replaced by the final message.
        Dim paso As String = "paso 1"
        Try

            Dim cliente As Long
            Dim codigoColegiado As Long
            Dim codigoColegiadoOficial As String
            Dim concepto As String
            Dim numero_facturas As Long = 0
            Dim sql$
            Dim adaptador As SqlDataAdapter
            Dim clave_factura As Long
            Dim Conjunto_datos As DataSet = New DataSet()
            Dim FilaRemesa As DataRow
            Dim Fila_Factura As DataRow
            Dim total_cobro As Double
            Dim Rlinea As String
            Dim Rformapago As String
            Dim num_factura_completo As Long = 0
            Dim TotalFactura As Double

            For Each factura1 In factura
                paso = "paso 2"
                ' Only the first element sets up the adapter, the table and the invoice number, so
                ' a later element's RLinea is ignored.
                If numero_facturas = 0 Then
                    sql = "Select * from " & factura1.RLinea
                    Rlinea = UCase(factura1.RLinea)
                    adaptador = New SqlDataAdapter(sql, cn)
                    adaptador.Fill(Conjunto_datos, "NuevoRegistro")
                    Dim cr_Factura As New SqlCommandBuilder(adaptador)

                    adaptador.InsertCommand = cr_Factura.GetInsertCommand
                    clave_factura = LanzarSQL_Long("select max(numfact) from " & factura1.RLinea, "cn") + 1
                    num_factura_completo = clave_factura
                End If
                ' Rows.Add() with no values appends a blank row in Added state; the Update at the
                ' end of each pass inserts only the rows not yet saved.
                Fila_Factura = Conjunto_datos.Tables("NuevoRegistro").Rows.Add()
                Fila_Factura("NumFact") = num_factura_completo
                Fila_Factura("CodColegiado") = factura1.cColegiado
                codigoColegiado = factura1.cColegiado
                codigoColegiadoOficial = factura1.cColegiadoOficial
                Fila_Factura("Concepto") = factura1.Concepto
                concepto = factura1.Concepto
                ' Amount plus VAT percentage, rounded per line; lines of 100 and 50 at 21 give 121
                ' and 60.5, so total_cobro reaches 181.5.
                TotalFactura = Redondear(factura1.IMPORTE + factura1.IMPORTE * factura1.IVA / 100)
                total_cobro = Redondear(total_cobro + TotalFactura)
                Fila_Factura("importe") = factura1.IMPORTE
                Fila_Factura("fecha") = G_FechaServidor_S
                Fila_Factura("iva") = factura1.IVA
                Fila_Factura("numcontrato") = factura1.ncontrato
                Fila_Factura("FVCformapago") = factura1.FormadePago
                Rformapago = factura1.FormadePago
                Fila_Factura("FVCcliente") = factura1.cCliente
                cliente = factura1.cCliente
                Fila_Factura("FVCcuentaContable") = factura1.CuentaContable

                ' Only the year prefix is stored here; the invoice number itself is not appended.
                Fila_Factura("NUMfactCompleto") = "F(" & Year(G_FechaServidor_S) & ")-"
                Fila_Factura("RefContabilidad") = "F"
                Fila_Factura("remesaelectronica") = 0
                Fila_Factura("pagado") = 0
                Fila_Factura("irpf") = 0
                Fila_Factura("Fvcpcclave") = 0
                Fila_Factura("FVCcontabilizada") = 0
                Fila_Factura("FVCsubcuenta") = 0
                Fila_Factura("FVCabono") = 0
                Fila_Factura("FVCdirectaconmusaat") = 0
                Fila_Factura("FVCNorma") = ""
                Fila_Factura("FVCrectificada") = 0
                Fila_Factura("proyecto") = 0
                Fila_Factura("departamento") = 0
                Fila_Factura("incluir347") = 1
                ' Each line is committed on its own, so a failure part-way leaves the earlier
                ' lines already inserted.
                adaptador.Update(Conjunto_datos, "NuevoRegistro")
                paso = "paso 3"
                numero_facturas = numero_facturas + 1
            Next
            ' With an empty array no collection row is written, and the returned message shows
            ' number 0.
            If numero_facturas > 0 Then
                sql = "Select * from REMESAS"
                adaptador = New SqlDataAdapter(sql, cn)
                adaptador.Fill(Conjunto_datos, "NuevoCobro")
                Dim cr_cobro As New SqlCommandBuilder(adaptador)

                adaptador.InsertCommand = cr_cobro.GetInsertCommand

                ' One collection row covers the whole batch; its client, member, payment method
                ' and concept are those of the last element, because the loop overwrites them.
                FilaRemesa = Conjunto_datos.Tables("NuevoCobro").Rows.Add()
                FilaRemesa("Rlinea") = Rlinea
                FilaRemesa("RclaveFactura") = num_factura_completo
                FilaRemesa("Rformapago") = Rformapago
                FilaRemesa("RremesaElectronica") = 1
                FilaRemesa("RtipoOrigen") = "COBRO"
                FilaRemesa("Rorigen") = codigoColegiado
                FilaRemesa("RorigenOficial") = codigoColegiadoOficial
                FilaRemesa("Rfechacreacion") = G_FechaServidor_S
                FilaRemesa("RPagado") = 0
                FilaRemesa("RNum_Vencimiento") = 1


                FilaRemesa("Rimporte") = total_cobro
                FilaRemesa("RCobroContabilizado") = 0
                FilaRemesa("RPendiente") = 0
                FilaRemesa("RConceptos") = 0
                ' For invoice 57 and concept "Cuota", this gives "F(" plus the year plus
                ' ")-57/1--Cuota".
                FilaRemesa("RConcepto1") = "F(" & Year(G_FechaServidor_S) & ")-" & num_factura_completo & "/1--" & concepto
                FilaRemesa("RDevolucionpendiente") = 0

                FilaRemesa("Rcliente") = cliente
                FilaRemesa("RNumRemesa") = 0
                FilaRemesa("RCuentaSalida") = "COLEGIO1"
                FilaRemesa("abono") = 0
                adaptador.Update(Conjunto_datos, "NuevoCobro")

            End If

            paso = "Generada la factura número: " & num_factura_completo

            Return paso
        Catch ex As Exception
            ' The exception is only logged and is not rethrown; the caller learns of it from the
            ' returned text alone.
            AlmacenarERROR("Incidencia-407", ex.Message, "CrearFactura", False)
            Return "Ocurrió un error generando la facturación " & paso
        End Try
    End Function


End Module

Partial Public Class C_Avisos_Facturas
    Inherits System.Windows.Forms.Form

    Private Sub LimpiarAviso()
        Try
            myDatasetGENERICO = Nothing
            myDatasetGENERICO = New DataSet
            ' Table name is suffixed with the server date's year, so each year reads its own
            ' table. Numfact 0 is filtered to start an empty grid. TOTAL adds VAT and subtracts
            ' IRPF withholding, e.g. importe 100, iva 21, irpf 15 gives 100 + 21 - 15 = 106.
            Dim midataAdapter As New SqlClient.SqlDataAdapter("Select Numfact,fecha,FVCcuentacontable,concepto,importe,iva, (importe + (importe*iva/100)-(importe*irpf/100)) as TOTAL , incluir347, departamento,proyecto   from factvarioscuota" & Year(G_FechaServidor_S) & " where numfact=0", cn)
            midataAdapter.Fill(CType(myDatasetGENERICO, DataSet), "TablaTemporal")
            ' Runs after Fill so the grid is rebuilt from the new dataset.
            LlenarGrid()
            TotalFactura()
            'buscamos elsiguiente numero de Aviso para este año 
            L_NumAvisoFactura = CalcularNumeroFactura() 'Calculamos el siguiente número de factura disponible
            txtFechaFactura.Text = G_FechaServidor_S
            ' MOstramos los datos para insertar un Aviso en Blanco 
            cmdGuardarFactura.Enabled = True
            cmbIRPF.Text = 0
            chkPagado.Checked = False
            cmbFormaPago.Text = ""
            ccolegiadoTEMP.Text = ""
            lblColegiado.Text = " -----  ELIJA UN COLEGIADO -------"
            pnlConcepto.Visible = False
            lblcliente.Text = "¡Solo válido para generar Avisos!   -Elegir un cliente previamente creado"
            ' Zero means no client is selected yet.
            L_ncliente = 0
        Catch ex As Exception
            ' Full message goes to the log; the user only sees the short code.
            AlmacenarERROR("Incidencia-47", ex.Message, "econ_NuevaFactura - cmdGuardarFactura_Click", False)
            lblMensajes.Text = "--xx47--"
            lblMensajes.Visible = True
        End Try
    End Sub

    ''' <summary>
    ''' Sums the lines of datagrid_busqueda into lblTotalFactura: the bases plus their VAT, less the
    ''' IRPF of cmbIRPF on the bases, as econ_NuevaFactura_v2.TotalFactura does. Example: base 1000,
    ''' VAT 21 and IRPF 15 give 1.060,00 €.
    ''' </summary>
    Public Sub TotalFactura()
        Dim ImporteTot As Double = 0
        Dim ImporteIVA As Double = 0
        Dim ImporteIRPF As Double = 0
        For Each fila As DataGridViewRow In datagrid_busqueda.Rows
            If Not fila.IsNewRow Then
                ImporteIVA = ImporteIVA + Math.Round(fila.Cells("importe").Value * fila.Cells("iva").Value / 100, 2)
                ImporteTot = ImporteTot + fila.Cells("importe").Value
            End If
        Next
        If Val(cmbIRPF.Text) <> 0 Then ImporteIRPF = Math.Round(ImporteTot * Val(cmbIRPF.Text) / 100, 2)
        lblTotalFactura.Text = Format(ImporteTot + ImporteIVA - ImporteIRPF, "##,##0.00 €")
    End Sub

End Class

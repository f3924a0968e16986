' Three button handlers act on the invoice chosen in datagrid_busqueda: one opens an editor, one
' deletes an invoice, and one opens a payments dialog. Each handler first takes the row's display
' table name (column Texto7) and looks it up in _adm_facturaciontablas to get a template name and
' the real table name, which goes into the shared field vtabla. It then branches on the template
' name. Before calling ShowDialog, the editor and payments dialogs get a query string, the member
' code, the name and vtabla through Mostrar. Any exception is logged with AlmacenarERROR and not
' raised again, so the form stays open.
Partial Public Class fbusquedafactura_v2
    Inherits Form

    ''' <summary>
    ''' This handler is empty, so clicking a cell's content does nothing beyond selecting it.
    ''' </summary>
    Private Sub datagrid_busqueda_CellContentClick(sender As System.Object, e As DataGridViewCellEventArgs) Handles datagrid_busqueda.CellContentClick

    End Sub

    ''' <summary>
    ''' Every row read below uses the row of SelectedCells.Item(0); with no selected cell that call
    ''' throws, and the Catch logs it as Incidencia-77.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        Try

            Dim numeroFactura As String
            Dim codigoColegiado As String
            Dim nombre As String
            Dim numeroRegistro As String
            Dim fact_NumeroFacturaString As String
            Dim sql As String

            ' Single quotes in the display name are doubled so the literal still matches, e.g. A'B
            ' is sent as 'A''B'.
            fact_NumeroFacturaString = LanzarSQL_String("Select plantilla from _adm_facturaciontablas " & "WHERE tablafacturasmostrar='" & Replace(Convert.ToString(datagrid_busqueda.Rows(Me.datagrid_busqueda.SelectedCells.Item(0).RowIndex).Cells("Texto7").Value), "'", "''") & "'", "cn")
            ' The real table name is concatenated unquoted into the later queries, so vtabla must
            ' hold exactly the table name stored in the mapping table.
            vtabla = LanzarSQL_String("Select tablafacturasreal from _adm_facturaciontablas " & "WHERE tablafacturasmostrar='" & Replace(Convert.ToString(datagrid_busqueda.Rows(Me.datagrid_busqueda.SelectedCells.Item(0).RowIndex).Cells("Texto7").Value), "'", "''") & "'", "cn")
            codigoColegiado = datagrid_busqueda.Rows(Me.datagrid_busqueda.SelectedCells.Item(0).RowIndex).Cells("Texto2").Value
            nombre = datagrid_busqueda.Rows(Me.datagrid_busqueda.SelectedCells.Item(0).RowIndex).Cells("Texto3").Value
            numeroFactura = datagrid_busqueda.Rows(Me.datagrid_busqueda.SelectedCells.Item(0).RowIndex).Cells("NumIntger1").Value
            numeroRegistro = datagrid_busqueda.Rows(Me.datagrid_busqueda.SelectedCells.Item(0).RowIndex).Cells("Texto1").Value

            ' The liquidation template only sets a label and opens nothing. The owners template
            ' selects by the registry key from Texto1. Any other value, including an unmatched
            ' lookup, falls to Case Else and selects by numfact.
            Select Case fact_NumeroFacturaString

                Case "Factura_Liquidacion.png"
                    fact_NumeroFacturaString = "LIQUIDACION"

                Case "Factura_Propietarios.png"
                    fact_NumeroFacturaString = "PROPIETARIOS"
                    ' CLng turns the registry text into a number, e.g. "42" gives where
                    ' FVPCLAVE=42; text that is not numeric throws and is logged.
                    sql = "Select * from " & vtabla & " where FVPCLAVE=" & CLng(numeroRegistro) & " order by importe asc"
                    econ_ModificarFacturaPro.Mostrar(sql, codigoColegiado, nombre, vtabla)
                    ' Mostrar has to run before ShowDialog so the editor is loaded when it opens;
                    ' ShowDialog blocks until it closes.
                    econ_ModificarFacturaPro.ShowDialog()

                Case Else
                    fact_NumeroFacturaString = "GENERAL"
                    sql = "Select * from " & vtabla & " where numfact=" & CLng(numeroFactura) & " order by importe asc"
                    econ_ModificarFactura.Mostrar(sql, codigoColegiado, nombre, vtabla)
                    econ_ModificarFactura.ShowDialog()

            End Select

        Catch ex As Exception
            AlmacenarERROR("Incidencia-77", ex.Message, "fbusquedafactura-MODIFICAR", False)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes one invoice after checking its accounted flag and asking the user to confirm. The
    ''' liquidation and general branches pick the invoice as the highest number in the table, not
    ''' the selected row.
    ''' </summary>
    Private Sub Button2_Click_1(sender As System.Object, e As System.EventArgs) Handles Button2.Click

        Try

            Dim numeroFactura As Long
            Dim codigoColegiado As String
            Dim nombre As String
            Dim fact_NumeroFacturaString As String
            Dim tipoFactura As String
            Dim sql As String
            Dim sql2 As String
            Dim sql3 As String
            Dim numeroFacturaString As String
            Dim fact_NumeroFacturaString2 As String

            fact_NumeroFacturaString2 = LanzarSQL_String("Select plantilla from _adm_facturaciontablas " & "WHERE tablafacturasmostrar='" & Replace(Convert.ToString(datagrid_busqueda.Rows(Me.datagrid_busqueda.SelectedCells.Item(0).RowIndex).Cells("Texto7").Value), "'", "''") & "'", "cn")
            vtabla = LanzarSQL_String("Select tablafacturasreal from _adm_facturaciontablas " & "WHERE tablafacturasmostrar='" & Replace(Convert.ToString(datagrid_busqueda.Rows(Me.datagrid_busqueda.SelectedCells.Item(0).RowIndex).Cells("Texto7").Value), "'", "''") & "'", "cn")
            codigoColegiado = datagrid_busqueda.Rows(Me.datagrid_busqueda.SelectedCells.Item(0).RowIndex).Cells("Texto2").Value
            nombre = datagrid_busqueda.Rows(Me.datagrid_busqueda.SelectedCells.Item(0).RowIndex).Cells("Texto3").Value

            ' numeroFacturaString is only used in the owners confirmation message.
            numeroFacturaString = datagrid_busqueda.Rows(Me.datagrid_busqueda.SelectedCells.Item(0).RowIndex).Cells( _
                "NumIntger1" _
              ).Value

            ' This is the raw display name from Texto7, shown in the liquidation and general
            ' messages. The template name itself is kept in fact_NumeroFacturaString2.
            fact_NumeroFacturaString = datagrid_busqueda.Rows(Me.datagrid_busqueda.SelectedCells.Item(0).RowIndex).Cells( _
                "Texto7" _
              ).Value

            Select Case fact_NumeroFacturaString2

                Case "Factura_Liquidacion.png"

                    tipoFactura = "LIQUIDACION"
                    ' The invoice is the table's max(FLnumfact): with numbers 10, 11 and 12
                    ' present, number 12 is checked and deleted whatever row is selected.
                    numeroFactura = LanzarSQL_Long("Select max(FLnumfact) from " & vtabla, "cn")
                    sql = "Delete from " & vtabla & " where FLnumfact=" & numeroFactura
                    sql3 = "SELECT FLCONTABILIZADA from " & vtabla & " where FLnumfact=" & numeroFactura

                    ' The accounted flag comes back as text and goes through CBool; "True" or "1"
                    ' blocks the deletion, and text CBool cannot convert throws and is logged as
                    ' Incidencia-78.
                    If Not CBool(LanzarSQL_String(sql3, "cn")) Then

                        ' Nothing is deleted unless the user presses OK; Cancel just leaves the
                        ' branch.
                        If MsgBoxResult.Ok = MsgBox("Desea eliminar la factura Nº " & numeroFactura & " de " & fact_NumeroFacturaString, MsgBoxStyle.OkCancel, "Eliminar Factura") Then

                            ' Only a result above zero counts as success. On success the grid is
                            ' refreshed with BuscarRegistros and the deliberate deletion is
                            ' logged, including its SQL.
                            If LanzarSQL(sql, "cn") > 0 Then
                                BuscarRegistros()
                                AlmacenarERROR("Incidencia-309", "Eliminada voluntariamente una factura: " & sql, "Facturas", False)
                            Else
                                MsgBox("No se eliminó la factura")
                            End If

                        End If

                    Else
                        MsgBox("No se puede eliminar la factura Nº " & numeroFactura & " ya está contabilizada")
                    End If

                Case "Factura_Propietarios.png"
                    tipoFactura = "PROPIETARIOS"
                    ' Owners invoices are keyed by the selected row's registry value in Texto1,
                    ' not by a maximum.
                    numeroFactura = CLng(datagrid_busqueda.Rows(Me.datagrid_busqueda.SelectedCells.Item(0).RowIndex).Cells("Texto1").Value)
                    sql = "Delete from " & vtabla & " where FVPclave=" & numeroFactura
                    ' Remittance rows belong to an invoice through rlinea (the real table name)
                    ' and rclavefactura (the invoice key).
                    sql2 = "Delete from remesas where rlinea='" & Replace(vtabla, "'", "''") & "' and  rclavefactura=" & numeroFactura
                    sql3 = "SELECT FVPCONTABILIZADA from " & vtabla & " where FVPclave=" & numeroFactura

                    If Not CBool(LanzarSQL_String(sql3, "cn")) Then

                        If MsgBoxResult.Ok = MsgBox("Desea eliminar la factura Nº " & numeroFacturaString & " de " & nombre, MsgBoxStyle.OkCancel, _
                      "Eliminar Factura") Then
                            If LanzarSQL(sql, "cn") > 0 Then
                                ' Remittances are deleted only after the invoice deletion
                                ' succeeds, and this call's result is not checked. The liquidation
                                ' branch deletes no remittances.
                                LanzarSQL(sql2, "cn")
                                AlmacenarERROR("Incidencia-309", "Eliminada voluntariamente una factura: " & sql, "Facturas", False)
                                BuscarRegistros()

                            Else
                                MsgBox("No se eliminó la factura")
                            End If

                        End If
                    Else
                        MsgBox("No se puede eliminar la factura Nº " & numeroFactura & " ya está contabilizada")
                    End If

                Case Else
                    tipoFactura = "GENERAL"
                    ' General invoices are also chosen by the table's highest numfact, the same
                    ' way as in the liquidation branch.
                    numeroFactura = LanzarSQL_Long("Select max(numfact) from " & vtabla, "cn")
                    sql = "Delete from " & vtabla & " where numfact=" & numeroFactura
                    sql2 = "Delete from remesas where rlinea='" & Replace(vtabla, "'", "''") & "' and  rclavefactura=" & numeroFactura
                    sql3 = "SELECT FVCCONTABILIZADA from " & vtabla & " where numfact=" & numeroFactura

                    If Not CBool(LanzarSQL_String(sql3, "cn")) Then

                        If MsgBoxResult.Ok = MsgBox("Desea eliminar la factura Nº " & numeroFactura & " de " & fact_NumeroFacturaString, _
                      MsgBoxStyle.OkCancel, "Eliminar Factura") Then

                            If LanzarSQL(sql, "cn") > 0 Then
                                LanzarSQL(sql2, "cn")
                                AlmacenarERROR("Incidencia-309", "Eliminada voluntariamente una factura: " & sql, "Facturas", False)
                                BuscarRegistros()
                            Else
                                MsgBox("No se eliminó la factura")
                            End If

                        End If
                    Else
                        MsgBox("No se puede eliminar la factura Nº " & numeroFactura & " ya está contabilizada")
                    End If

            End Select

        Catch ex As Exception
            AlmacenarERROR("Incidencia-78", ex.Message, "fbusquedafactura-BORRAR FACTURA", False)
        End Try


    End Sub

    ''' <summary>
    ''' Opens the payments dialog for the selected invoice, or the payments search when the grid is
    ''' empty.
    ''' </summary>
    Private Sub cmdCobros_Click(sender As System.Object, e As System.EventArgs) Handles cmdCobros.Click
        Try

            Dim numeroFactura As String
            Dim codigoColegiado As String
            Dim nombre As String
            Dim numeroRegistro As String
            Dim fact_NumeroFacturaString As String
            Dim sql As String
            Dim numeroFacturaCompleto As String

            ' With zero rows there is no selected cell to read, so the search dialog opens
            ' directly and the lookups are skipped.
            If datagrid_busqueda.RowCount = 0 Then
                econ_BusquedaCobros_v2.ShowDialog()
            Else

                fact_NumeroFacturaString = LanzarSQL_String("Select plantilla from _adm_facturaciontablas " & "WHERE tablafacturasmostrar='" & _
                    Replace(Convert.ToString(datagrid_busqueda.Rows(Me.datagrid_busqueda.SelectedCells.Item(0).RowIndex).Cells("Texto7").Value), "'", "''") & "'", "cn")
                vtabla = LanzarSQL_String("Select tablafacturasreal from _adm_facturaciontablas " & "WHERE tablafacturasmostrar='" & _
                    Replace(Convert.ToString(datagrid_busqueda.Rows(Me.datagrid_busqueda.SelectedCells.Item(0).RowIndex).Cells("Texto7").Value), "'", "''") & "'", "cn")
                codigoColegiado = datagrid_busqueda.Rows(Me.datagrid_busqueda.SelectedCells.Item(0).RowIndex).Cells("Texto2").Value
                nombre = datagrid_busqueda.Rows(Me.datagrid_busqueda.SelectedCells.Item(0).RowIndex).Cells("Texto3").Value
                numeroFactura = datagrid_busqueda.Rows(Me.datagrid_busqueda.SelectedCells.Item(0).RowIndex).Cells("NumIntger1").Value
                numeroRegistro = datagrid_busqueda.Rows(Me.datagrid_busqueda.SelectedCells.Item(0).RowIndex).Cells("Texto1").Value


                Select Case fact_NumeroFacturaString

                    Case "Factura_Liquidacion.png"
                        fact_NumeroFacturaString = "LIQUIDACION"

                    Case "Factura_Propietarios.png"
                        fact_NumeroFacturaString = "PROPIETARIOS"
                        ' The table's full-number value is read from the mapping row and placed in
                        ' the query as a quoted constant column.
                        numeroFacturaCompleto = LanzarSQL_String("select numfactcompleto from _adm_facturaciontablas where tablafacturasreal='" & _
                            Replace(vtabla, "'", "''") & "'", "cn")
                        ' Owners columns are aliased to the names numfact, FVCclave, FVCformapago
                        ' and fvccontabilizada. Constants stand in for FVCCliente, fvcabono,
                        ' remesaelectronica and fvccuentacontable, so econ_Cobros_v2 gets those
                        ' column names from an owners table too.
                        sql = "Select NumFact as numfact2, CodColegiado, 0 as FVCCliente, 0 as fvcabono, 0 as remesaelectronica, '0' as fvccuentacontable, '" & _
                            Replace(numeroFacturaCompleto, "'", "''") & "' as numFactCompleto, CodPropietario, NumContrato, Concepto, Fecha, Importe, Iva, irpf, FVPPCclave as FVCclave, FVPclave as numfact, FVPformapago as FVCformapago, FVPcontabilizada as fvccontabilizada, FVPContabilizable, FLCantidadHonorarios1, FLCantidadHonorarios2, FLCantidadHonorarios3, FLCantidadHonorarios4, FLCantidadHonorarios5, FLConceptosHonorarios1, FLConceptosHonorarios2, FLConceptosHonorarios3, FLConceptosHonorarios4, FLConceptosHonorarios5 from " & _
                            vtabla & " where fvpclave=" & CLng(numeroRegistro) & " order by importe asc"
                        econ_Cobros_v2.Mostrar(sql, codigoColegiado, nombre, vtabla)
                        econ_Cobros_v2.ShowDialog()

                    Case Else
                        fact_NumeroFacturaString = "GENERAL"
                        ' In the general case every column of the real table is passed unchanged,
                        ' filtered by the row's invoice number.
                        sql = "Select * from " & vtabla & " where numfact=" & CLng(numeroFactura) & " order by importe asc"
                        econ_Cobros_v2.Mostrar(sql, codigoColegiado, nombre, vtabla)
                        econ_Cobros_v2.ShowDialog()

                End Select
            End If



        Catch ex As Exception
            ' This reuses the edit handler's code Incidencia-77; only the location text
            ' "fbusquedafactura-COBROS" tells the two apart.
            AlmacenarERROR("Incidencia-77", ex.Message, "fbusquedafactura-COBROS", False)
        End Try

    End Sub

    ''' <summary>
    ''' This handler is empty, so clicking the label has no effect.
    ''' </summary>
    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub
End Class

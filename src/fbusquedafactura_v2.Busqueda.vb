Imports System.Data.SqlClient

Partial Public Class fbusquedafactura_v2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' La búsqueda de facturas de fbusquedafactura, sobre las tablas de _adm_facturaciontablas del
    ''' ejercicio: la elegida en cbo_busqueda0 o, con "Todas", todas las del ejercicio.
    ''' </summary>
    Private Sub BuscarRegistros()


        'Clausula Where del formulario 1ª combo+tex1, 2ª combo+tex2, 3ª combo+tex3
        Dim strSelect As String = ""
        ' Secondary sort after NumFact: TOTAL descending for tables flagged ABONO and ascending
        ' otherwise; the "Todas" and FACTVISADOSPROPIETARIOS queries do not use it.
        Dim OrderBYImportes As String 'para ordenar desc o asc
        ' Real table name without its last four characters, used to choose the query shape.
        Dim tabla As String 'para averiguar el nombre de la tabla de facturación que queremos buscar
        ' Real table name from _adm_facturaciontablas, or the text "NULL" after the "Todas" path,
        ' so the single-table part is skipped.
        Dim tablareal As String
        ' Full query text for the single-table path, built by whichever branch matches the table.
        Dim Iniciosql As String
        ' The text returned by LanzarSQL_String is converted to Boolean on assignment.
        Dim Abono As Boolean
        ' Display name of the chosen table; it also becomes the literal TABLA column of the
        ' single-table results.
        Dim sTablas As String = ""  'PARA INDICAR DE QUÉ TABLA VIENE LA FACTURAR AL BUSCAR, PLANEAMIENTO, ARQ PUNTUALES...

        ' Wait cursor for the whole search; it is set back at the end of the method.
        Me.Cursor = Cursors.WaitCursor

        ' With chkAgregar checked, the earlier results are not cleared before this search.
        If Not chkAgregar.Checked Then
            LimpiarGrid()
        End If
        ' The returned conditions are appended right after the fixed join conditions with nothing
        ' in between, so the text must be empty or start with its own operator, such as AND.
        strSelect = clausula_Where()
        ' Either "Todas" or a display name from _adm_facturaciontablas; both paths below compare
        ' against it.
        sTablas = cbo_busqueda0.Text

        ' "Todas" searches every listed table of the exercise in one UNION ALL query, but only
        ' when clausula_Where returned some criterion.
        If sTablas = "Todas" Then

            If strSelect <> "" Then

                ' The exercise text is appended to each base table name to form the real table
                ' searched.
                Dim sEjercicio = cmbEjercicio.Text
                Dim sTabla_Real As String = "COAATICC" & sEjercicio
                ' The display name stored for each real table is written as a literal into the
                ' TABLA column, so each result row shows which table it came from.
                Dim sTabla_Mostrar As String = LanzarSQL_String("Select tablafacturasmostrar from _adm_facturaciontablas WHERE tablafacturasreal='" & sTabla_Real & "'", "cn")
                ' Every block has the same 15 columns in the same order, which UNION ALL needs,
                ' and takes only colegiado invoices (FVCCliente=0) joined to COLEGIADOS; client
                ' invoices are not part of this path. TOTAL is the amount plus IVA minus IRPF,
                ' both as percentages: Importe 100, iva 21 and irpf 15 give 100 + 21 - 15 = 106.
                ' strSelect is repeated in each block, so the criteria filter every table.
                Dim sIniSQL1 As String = "               " & _
                "SELECT '" & sTabla_Mostrar & "' as " & _
                "   TABLA,NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, nombre, " & _
                " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVCFormaPago, " & _
                "FVCcontabilizada        , CodExpediente 	 ,codVisado, f.pagado, f.iva, f.irpf " & _
                " FROM	COLEGIADOS, " & sTabla_Real & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & " UNION ALL "
                ' The blocks differ only in sTabla_Real and its display name; a column added to
                ' one must be added to all twelve, or UNION ALL fails.
                sTabla_Real = "COAATICR" & sEjercicio
                sTabla_Mostrar = LanzarSQL_String("Select tablafacturasmostrar from _adm_facturaciontablas WHERE tablafacturasreal='" & sTabla_Real & "'", "cn")
                Dim sIniSQL2 As String = "               " & _
                "SELECT '" & sTabla_Mostrar & "' as " & _
                "  TABLA,NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, nombre, " & _
                " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVCFormaPago, " & _
                "FVCcontabilizada        , CodExpediente 	 ,codVisado, f.pagado, f.iva, f.irpf " & _
                " FROM	COLEGIADOS, " & sTabla_Real & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & " UNION ALL "
                sTabla_Real = "COAATISS" & sEjercicio
                sTabla_Mostrar = LanzarSQL_String("Select tablafacturasmostrar from _adm_facturaciontablas WHERE tablafacturasreal='" & sTabla_Real & "'", "cn")
                Dim sIniSQL3 As String = "               " & _
               "SELECT '" & sTabla_Mostrar & "' as " & _
               "  TABLA,NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, nombre, " & _
               " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVCFormaPago, " & _
               "FVCcontabilizada        , CodExpediente 	 ,codVisado, f.pagado, f.iva, f.irpf " & _
               " FROM	COLEGIADOS, " & sTabla_Real & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & " UNION ALL "
                sTabla_Real = "COAATISR" & sEjercicio
                sTabla_Mostrar = LanzarSQL_String("Select tablafacturasmostrar from _adm_facturaciontablas WHERE tablafacturasreal='" & sTabla_Real & "'", "cn")
                Dim sIniSQL4 As String = "               " & _
               "SELECT '" & sTabla_Mostrar & "' as " & _
               "  TABLA,NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, nombre, " & _
               " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVCFormaPago, " & _
               "FVCcontabilizada        , CodExpediente 	 ,codVisado, f.pagado, f.iva, f.irpf " & _
               " FROM	COLEGIADOS, " & sTabla_Real & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & " UNION ALL "
                sTabla_Real = "FACTMUSAAT" & sEjercicio
                sTabla_Mostrar = LanzarSQL_String("Select tablafacturasmostrar from _adm_facturaciontablas WHERE tablafacturasreal='" & sTabla_Real & "'", "cn")
                Dim sIniSQL5 As String = "             " & _
               "SELECT '" & sTabla_Mostrar & "' as " & _
               "        TABLA,NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, nombre, " & _
               " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVCFormaPago, " & _
               "FVCcontabilizada        , CodExpediente 	 ,codVisado, f.pagado, f.iva, f.irpf " & _
               " FROM	COLEGIADOS, " & sTabla_Real & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & " UNION ALL "
                sTabla_Real = "FACTMUSAATABONOS" & sEjercicio
                sTabla_Mostrar = LanzarSQL_String("Select tablafacturasmostrar from _adm_facturaciontablas WHERE tablafacturasreal='" & sTabla_Real & "'", "cn")
                Dim sIniSQL6 As String = "       " & _
               "SELECT '" & sTabla_Mostrar & "' as " & _
               "        TABLA,NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, nombre, " & _
               " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVCFormaPago, " & _
               "FVCcontabilizada        , CodExpediente 	 ,codVisado, f.pagado, f.iva, f.irpf " & _
               " FROM	COLEGIADOS, " & sTabla_Real & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & " UNION ALL "
                sTabla_Real = "FACTVARIOSCUOTA" & sEjercicio
                sTabla_Mostrar = LanzarSQL_String("Select tablafacturasmostrar from _adm_facturaciontablas WHERE tablafacturasreal='" & sTabla_Real & "'", "cn")
                Dim sIniSQL7 As String = "        " & _
               "SELECT '" & sTabla_Mostrar & "' as " & _
               "          TABLA,NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, nombre, " & _
               " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVCFormaPago, " & _
               "FVCcontabilizada        , CodExpediente 	 ,codVisado, f.pagado, f.iva, f.irpf " & _
               " FROM	COLEGIADOS, " & sTabla_Real & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & " UNION ALL "
                sTabla_Real = "FACTVARIOSCUOTAABONOS" & sEjercicio
                sTabla_Mostrar = LanzarSQL_String("Select tablafacturasmostrar from _adm_facturaciontablas WHERE tablafacturasreal='" & sTabla_Real & "'", "cn")
                Dim sIniSQL8 As String = "  " & _
              "SELECT '" & sTabla_Mostrar & "' as " & _
              "          TABLA,NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, nombre, " & _
              " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVCFormaPago, " & _
              "FVCcontabilizada        , CodExpediente 	 ,codVisado, f.pagado, f.iva, f.irpf " & _
              " FROM	COLEGIADOS, " & sTabla_Real & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & " UNION ALL "
                sTabla_Real = "MUSAATGG" & sEjercicio
                sTabla_Mostrar = LanzarSQL_String("Select tablafacturasmostrar from _adm_facturaciontablas WHERE tablafacturasreal='" & sTabla_Real & "'", "cn")
                Dim sIniSQL9 As String = "               " & _
               "SELECT '" & sTabla_Mostrar & "' as " & _
               " TABLA,NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, nombre, " & _
               " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVCFormaPago, " & _
               "FVCcontabilizada        , CodExpediente 	 ,codVisado, f.pagado, f.iva, f.irpf " & _
               " FROM	COLEGIADOS, " & sTabla_Real & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & " UNION ALL "
                sTabla_Real = "MUSAATGR" & sEjercicio
                sTabla_Mostrar = LanzarSQL_String("Select tablafacturasmostrar from _adm_facturaciontablas WHERE tablafacturasreal='" & sTabla_Real & "'", "cn")
                Dim sIniSQL10 As String = "              " & _
               "SELECT '" & sTabla_Mostrar & "' as " & _
               "TABLA,NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, nombre, " & _
               " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVCFormaPago, " & _
               "FVCcontabilizada        , CodExpediente 	 ,codVisado, f.pagado, f.iva, f.irpf " & _
               " FROM	COLEGIADOS, " & sTabla_Real & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & " UNION ALL "
                sTabla_Real = "MUSAATPP" & sEjercicio
                sTabla_Mostrar = LanzarSQL_String("Select tablafacturasmostrar from _adm_facturaciontablas WHERE tablafacturasreal='" & sTabla_Real & "'", "cn")
                Dim sIniSQL11 As String = "              " & _
               "SELECT '" & sTabla_Mostrar & "' as " & _
               "  TABLA,NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, nombre, " & _
               " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVCFormaPago, " & _
               "FVCcontabilizada        , CodExpediente 	 ,codVisado, f.pagado, f.iva, f.irpf " & _
               " FROM	COLEGIADOS, " & sTabla_Real & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & " UNION ALL "
                sTabla_Real = "MUSAATPR" & sEjercicio
                sTabla_Mostrar = LanzarSQL_String("Select tablafacturasmostrar from _adm_facturaciontablas WHERE tablafacturasreal='" & sTabla_Real & "'", "cn")
                ' The last block has no trailing UNION ALL, so the ORDER BY below can follow it
                ' directly.
                Dim sIniSQL12 As String = "              " & _
               "SELECT '" & sTabla_Mostrar & "' as " & _
               " TABLA,NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, nombre, " & _
               " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVCFormaPago, " & _
               "FVCcontabilizada        , CodExpediente 	 ,codVisado, f.pagado, f.iva, f.irpf " & _
               " FROM	COLEGIADOS, " & sTabla_Real & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & "   "

                ' Sorts the whole union: rows grouped by display table name, highest NumFact first
                ' within each.
                Dim sOrderBy As String = " ORDER BY TABLA, NumFact desc "

                ' All twelve blocks go to the database as a single statement, then the grid is
                ' filled from the loaded data.
                LLenarDataSet(sIniSQL1 & sIniSQL2 & sIniSQL3 & sIniSQL4 & sIniSQL5 & sIniSQL6 & sIniSQL7 & sIniSQL8 & sIniSQL9 & sIniSQL10 & sIniSQL11 & sIniSQL12 & sOrderBy)
                LlenarGrid()
            Else
                ' No query runs; the label asks for a criterion instead.
                LabelResultados.Text = "¡¡¡Buscar por algún criterio!!!"
            End If
            ' Set for both outcomes of "Todas", so the single-table block below never runs after
            ' it.
            tablareal = "NULL"
        Else
            ' Looks up the real table for the display name chosen in cbo_busqueda0.
            tablareal = LanzarSQL_String("Select tablafacturasreal from _adm_facturaciontablas WHERE tablafacturasmostrar='" & cbo_busqueda0.Text & "'", "cn")
        End If

        ' Skipped for "Todas" and whenever tablareal is the text "NULL".
        If tablareal <> "NULL" Then
            'si queremos buscar por Todas las tablas y no tenemos ningún criterio no entra en ningún lado ya que tabla=null
            Abono = LanzarSQL_String("Select ABONO from _adm_facturaciontablas WHERE tablafacturasmostrar='" & cbo_busqueda0.Text & "'", "cn")
            If Abono = True Then
                OrderBYImportes = " TOTAL DESC "
            Else
                OrderBYImportes = " TOTAL ASC "
            End If
            ' Drops the last four characters, so "FACTLIQUIDACION" followed by any four characters
            ' reaches the Select Case as "FACTLIQUIDACION".
            tabla = Mid(tablareal, 1, Len(tablareal) - 4)

            Select Case tabla

                ' This table stores its fields with an FL prefix, renamed here to the common
                ' aliases. TOTAL uses flhonorarios, fliva and flporcentajeirpf, and the query has
                ' 12 columns, without pagado, iva or irpf.
                Case "FACTLIQUIDACION"

                    'LA TABLA FACTLIQUIDACION 2014 SE HA MODIFICADO : en vez de facconcepto que es el honorario + suplidos y gastos en facttexto = sólo gastos y honorarios
                    'faclegalesa= sólo los suplidos
                    'lo pongo sólo en la de factliquidacion

                    Iniciosql = "              Select '" & cbo_busqueda0.Text & "' as TABLA, FLNumFact as NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, " & _
                    "              nombre, flconcepto as concepto,[flhonorarios] + ([flhonorarios] * [fliva]/100) - ([flhonorarios] * f.[flporcentajeirpf]/100) as TOTAL," & _
                    "[flFecha] as fecha,FLFormaPago AS FVCFormaPago," & _
                    "[FLcontabilizada] AS FVCcontabilizada        , CodExpediente 	 ,codVisado   from	COLEGIADOS, " & tablareal & " AS f LEFT JOIN CONTRATOS  ON  FLNumContrato=NCONTRATO WHERE   " & _
                    "flCodColegiado=CColegiado and f.CCliente=0 " & strSelect
                    ' Second half for client invoices (CCliente non-zero, joined to CLIENTES); the
                    ' client code is cast to NVARCHAR(15) so it unions with the colegiado code
                    ' column of the first half.
                    Iniciosql = Iniciosql & " union all " & _
                               "Select '" & cbo_busqueda0.Text & "' as TABLA, FLNumFact as NumFact,'Cliente'   as tipo, CAST (c.CCliente AS NVARCHAR(15)) AS CODIGO, nombre, flconcepto as concepto,[flhonorarios] + ([flhonorarios] * [fliva]/100) - ([flhonorarios] * f.[flporcentajeirpf]/100) as TOTAL," & _
                               "[flFecha] as fecha,FLFormaPago AS FVCFormaPago," & _
                               "[FLcontabilizada] AS FVCcontabilizada        , CodExpediente 	 ,codVisado    from	CLIENTES as c, " & tablareal & " AS f LEFT JOIN CONTRATOS  ON  FLNumContrato=NCONTRATO WHERE    " & _
                               "c.cCliente=f.CCliente and c.CCliente<>0 " & strSelect & " ORDER BY flNUMFACT desc, " & OrderBYImportes

                    LLenarDataSet(Iniciosql, False)
                    LlenarGrid()
                ' A single SELECT over COLEGIADOS, with tipo taken from FVPclave instead of a
                ' fixed label, no FVCCliente filter, and ordering by NumFact alone.
                Case "FACTVISADOSPROPIETARIOS"

                    Iniciosql = "              Select '" & cbo_busqueda0.Text & "' as TABLA, NumFact ,FVPclave as tipo, ccolegiadooficial as codigo, nombre, " & _
                    " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVPFormaPago AS FVCFormaPago," & _
                    "[Fvpcontabilizada] AS FVCcontabilizada        , CodExpediente 	 ,codVisado   from	COLEGIADOS, " & tablareal & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado  " & strSelect & " ORDER BY NUMFACT desc"
                    ' Same loading and grid-fill pair as the other branches, with True passed
                    ' instead of False.
                    LLenarDataSet(Iniciosql, True)
                    LlenarGrid()
                Case Else
                    ' Default shape: colegiado invoices (FVCCliente=0) and client invoices
                    ' (FVCCliente non-zero) joined by UNION ALL with the same 15 columns, the
                    ' client code cast to NVARCHAR(15). The trailing ORDER BY sorts the combined
                    ' rows by NumFact descending, then by TOTAL.
                    Iniciosql = "SELECT '" & cbo_busqueda0.Text & "' AS TABLA, NumFact, 'Colegiado' as tipo 	  ,CCOLEGIADOOFICIAL               AS CODIGO,nombre       ,[Concepto]," & _
                                "    [Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL       ,[Fecha]            ,FVCFormaPago,[FVCcontabilizada]         , CodExpediente 	 ,codVisado, f.pagado, f.iva, f.irpf " & _
                                "FROM	COLEGIADOS, " & tablareal & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & " " & _
                                "UNION ALL SELECT '" & cbo_busqueda0.Text & "' AS TABLA, NumFact, 'Cliente'   as tipo	  ,CAST (CCliente AS NVARCHAR(15)) AS CODIGO, nombre       ,[Concepto]," & _
                                "   [Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL       ,[Fecha]            ,FVCFormaPago,[FVCcontabilizada]         , CodExpediente 	 ,codVisado, f.pagado, f.iva, f.irpf " & _
                                "FROM	CLIENTES, " & tablareal & " as f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE    FVCCliente=CCliente  and FVCCliente<>0 " & _
                                strSelect & " ORDER BY NUMFACT desc, " & OrderBYImportes
                    LLenarDataSet(Iniciosql, False)
                    LlenarGrid()

            End Select
        End If

        ' Restores the normal cursor set at the start.
        Me.Cursor = Cursors.Default
    End Sub

End Class

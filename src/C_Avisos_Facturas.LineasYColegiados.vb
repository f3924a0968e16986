Imports System.Data.SqlClient

Partial Public Class C_Avisos_Facturas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Las líneas del aviso en curso (myDatasetGENERICO, tabla "TablaTemporal"), como en
    ''' C_LIQUIDACIONES.
    ''' </summary>
    Public Sub LlenarGrid()
        Try
            ' Binding straight to TablaTemporal means rows that cmdAceptarConcepto_Click adds to
            ' that DataTable appear when LlenarGrid runs again. The grid builds its columns from
            ' the table, so every name used below must exist there. A missing name returns no
            ' column, the property access fails, and the Catch shows --xx35--.
            datagrid_busqueda.DataSource = myDatasetGENERICO.Tables("TablaTemporal")

            datagrid_busqueda.Visible = True


            datagrid_busqueda.RowHeadersWidth = 20

            ' numcols is the last column index, so the loop runs from 0 to Count-1. A table with
            ' no columns gives -1 and the loop does nothing.
            Dim numcols As Integer = datagrid_busqueda.Columns.Count - 1

            ' Every column is hidden first, so only the ones listed below become visible, whatever
            ' else the table holds.
            For x = 0 To numcols
                datagrid_busqueda.Columns(x).Visible = False
            Next

            ' Names as LimpiarAviso's query spells them: Mono looks grid columns up case-sensitively.
            datagrid_busqueda.Columns("Numfact").Visible = True
            datagrid_busqueda.Columns("Numfact").HeaderText = "Fact"
            datagrid_busqueda.Columns("Numfact").Width = 40

            datagrid_busqueda.Columns("Numfact").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            datagrid_busqueda.Columns("concepto").Visible = True
            datagrid_busqueda.Columns("concepto").HeaderText = "Concepto"
            datagrid_busqueda.Columns("concepto").Width = 290

            datagrid_busqueda.Columns("FVCcuentacontable").Visible = True
            datagrid_busqueda.Columns("FVCcuentacontable").HeaderText = "Contab."
            datagrid_busqueda.Columns("FVCcuentacontable").Width = 90

            datagrid_busqueda.Columns("importe").Visible = True
            datagrid_busqueda.Columns("importe").HeaderText = "Importe"
            datagrid_busqueda.Columns("importe").Width = 90
            datagrid_busqueda.Columns("importe").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            datagrid_busqueda.Columns("importe").DefaultCellStyle.Format = "##,##0.00"

            datagrid_busqueda.Columns("iva").Visible = True
            datagrid_busqueda.Columns("iva").HeaderText = "IVA"
            datagrid_busqueda.Columns("iva").Width = 80
            datagrid_busqueda.Columns("iva").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            ' TOTAL is the computed column of LimpiarAviso's query. No HeaderText is set, so its
            ' header shows the column name.
            datagrid_busqueda.Columns("TOTAL").Visible = True

            datagrid_busqueda.Columns("TOTAL").Width = 90
            datagrid_busqueda.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            datagrid_busqueda.Columns("TOTAL").DefaultCellStyle.Format = "##,##0.00"


            ' Only the column header colour is set here; row and cell colours keep their defaults.
            datagrid_busqueda.ColumnHeadersDefaultCellStyle.BackColor = Color.LightSteelBlue

        Catch ex As Exception


            lblMensajes.Text = "--xx35--"
            lblMensajes.Visible = True

            AlmacenarERROR("Incidencia-322", ex.Message, "C_Avisos_Facturas_LlenarGrid", False)
        End Try
    End Sub

    ''' <summary>
    ''' Colegiados del contrato; la consulta debe devolver las columnas que se nombran. Sin
    ''' contrato (abierto desde el menú) la rejilla queda vacía.
    ''' </summary>
    Private Sub cargarGridColegiados(query As String) 'para los colegiados 
        Try
            Dim adapter As New SqlClient.SqlDataAdapter
            Dim dtsColegiados As New DataSet

            adapter = New SqlClient.SqlDataAdapter(query, cn)
            ' Fill is given no table name, so the result is the DataSet's first table, which is
            ' why Tables(0) is bound next.
            adapter.Fill(dtsColegiados)
            GridColegiados.DataSource = dtsColegiados.Tables(0)

            ' ccolegiado and cc_clave are hidden but stay in each row. GridColegiados_CellClick
            ' reads ccolegiado, Nombre and Porcentage by name, so the query must keep returning
            ' them even while hidden.
            GridColegiados.Columns("ccolegiado").Visible = False
            GridColegiados.Columns("CColegiadoOficial").HeaderText = "COD."
            GridColegiados.Columns("CColegiadoOficial").Width = 100
            GridColegiados.Columns("Nombre").HeaderText = "NOMBRE"
            GridColegiados.Columns("Nombre").Width = 220
            GridColegiados.Columns("Porcentage").HeaderText = "PART."
            GridColegiados.Columns("Porcentage").Width = 50
            GridColegiados.Columns("musaatplus").HeaderText = "MUTUA"
            GridColegiados.Columns("musaatplus").Width = 70
            GridColegiados.Columns("ctipopoliza").HeaderText = "POLIZA"
            GridColegiados.Columns("ctipopoliza").Width = 70
            GridColegiados.Columns("ImporteCobertura").HeaderText = "COBERT."
            GridColegiados.Columns("ImporteCobertura").Width = 70
            GridColegiados.Columns("SITUACION").HeaderText = "SITUC"
            GridColegiados.Columns("SITUACION").Width = 50
            GridColegiados.Columns("cSITUACION").HeaderText = "ESTADO"
            GridColegiados.Columns("cSITUACION").Width = 60
            GridColegiados.Columns("BonoVisado").HeaderText = "BONO.V."
            GridColegiados.Columns("BonoVisado").Width = 60
            GridColegiados.Columns("cc_clave").Visible = False
        Catch ex As Exception
            ' On failure the error is only logged: no message is shown and the grid keeps whatever
            ' it was bound to before.
            AlmacenarERROR("Incidencia-322", ex.Message, "C_Avisos_Facturas - cargarGridColegiados", False)
        End Try
    End Sub

    ''' <summary>
    ''' Siguiente número de aviso de L_TablaMinutas.
    ''' </summary>
    Private Function CalcularNumeroFactura() As Long
        ' The next number is the highest NumFact plus one; for example, a maximum of 41 gives 42.
        ' The connection is passed by its name "cn", not as the object.
        Dim Numero As Long = LanzarSQL_Long("SELECT MAX(NumFact) FROM " & L_TablaMinutas, "cn")
        ' A negative result is raised to 0, so numbering starts at 1.
        If Numero < 0 Then Numero = 0
        Return Numero + 1
    End Function

    ''' <summary>
    ''' Cierra el panel de creación del aviso y vuelve a las listas.
    ''' </summary>
    Private Sub CERRAR_CREACION_AVISO()
        ' Both the concept panel and the notice panel are hidden before the notices list is
        ' refreshed through LlenarGrid_AvisosFacturas.
        pnlConcepto.Visible = False
        PanelAvisoFactura.Visible = False
        LlenarGrid_AvisosFacturas()
    End Sub

End Class

' Lists rows of the transferencias table in a grid on the form, filtered by dates, remesa number,
' name, tempresa and the tremesado flag. On load, the form sets up both grids and the filter
' controls, then runs an unfiltered default search. buscarTransacciones reads the filter controls
' and builds a SQL WHERE clause. LlenarGrid runs that SQL on the connection cn and binds the
' result to DataGridView1. Menu items, buttons and a label open fNuevaTransferencia, and the
' liquidaciones menu item re-runs the default search after Check_Liquidaciones.
Imports System.Data.SqlClient

Partial Public Class fTransferencias
    Inherits System.Windows.Forms.Form

    Public WithEvents DataGridView1 As DataGridView
    Public WithEvents DataGridView2 As DataGridView

    Private Sub fTransferencias_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Panel1.Location = New Point(4, 4)
            Me.Height = 501
            Me.Width = 930
            ' The condition 1=0 returns no rows but still returns the column set. This lets
            ' LlenarGrid bind and format the columns before the real search at the end of this
            ' method fills them.
            LlenarGrid("select TClave,tCodigo,tNombre,TConcepto,TImporte,tfecha,tempresa,TnumREmesa from transferencias where 1=0 order by tclave DESC", DataGridView1)


            'detalle transferneica
            DataGridView2.Columns.Add("Tclave", "TClave")
            ' The column names here match those LlenarGrid formats on DataGridView1, so both grids
            ' look alike. Nothing in this file fills this grid.
            DataGridView2.Columns.Add("Tcodigo", "tCodigo")
            DataGridView2.Columns.Add("tNombre", "tNombre")
            DataGridView2.Columns.Add("TConcepto", "TConcepto")
            DataGridView2.Columns.Add("Timporte", "TImporte")
            DataGridView2.Columns.Add("tfecha", "tfecha")
            DataGridView2.Columns.Add("Tempresa", "TEmpresa")
            DataGridView2.Columns.Add("TnumREmesa", "TnumREmesa")

            DataGridView2.Columns("Tcodigo").Width = 40
            DataGridView2.Columns("Timporte").DefaultCellStyle.Format = "#,##0.00"
            DataGridView2.Columns("Timporte").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView2.Columns("tfecha").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DataGridView2.Columns("Tempresa").Width = 65
            DataGridView2.Columns("Timporte").Width = 70
            DataGridView2.Columns("TnumREmesa").Width = 40
            DataGridView2.Columns("Tclave").Visible = False

            ComboBox1.Items.Add("TODOS")
            ComboBox1.Items.Add(G_nickColegio)
            ComboBox1.Items.Add(G_nickColegio2)
            ComboBox1.Items.Add(G_nickColegio3)
            ComboBox1.Items.Add("MANUAL")
            ComboBox1.Text = "TODOS"

            buscarTransacciones(True)


        Catch ex As Exception
            AlmacenarERROR("Incidencia-soporte", ex.Message, "fTransferencias - Transferencias_Load", False)
        End Try
    End Sub

    Private Sub NuevoTraspasoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NuevoTraspasoToolStripMenuItem.Click
        NuevaTransferencia()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click
        Dim frm As New fNuevaTransferencia
        frm.Show()
    End Sub

    ''' <summary>
    ''' Having a handler for this event stops the grid from showing its own error dialog when a cell
    ''' value cannot be displayed.
    ''' </summary>
    Private Sub datagridview_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        Try
        Catch ex As Exception
            AlmacenarERROR("Incidencia-soporte", ex.Message, "fTransferencias - datagridview_DataError", False)
        End Try
    End Sub
    ''' <summary>
    ''' Each filter adds one AND clause, and only when its field holds usable input. An empty,
    ''' non-date or non-numeric value is skipped silently. For example, remesa 7 with the checkbox
    ''' ticked gives "where 1=1 and tnumremesa =7 and tremesado=0 order by tclave DESC".
    ''' </summary>
    Public Sub buscarTransacciones(Optional todo As Boolean = False)
        Dim Criterios As Boolean = False

        Try
            If todo = True Then
                txt_busqueda0.Text = ""
                txt_busqueda1.Text = ""
                txt_busqueda2.Text = ""
                txt_busqueda4.Text = ""
                ComboBox1.Text = "TODOS"
                CheckBox1.Checked = True
            End If


            Dim CriterioFecha0 As String = ""
            If Trim(txt_busqueda0.Text) <> "" Then
                If IsDate(txt_busqueda0.Text) Then
                    CriterioFecha0 = " AND tfecha >='" & txt_busqueda0.Text & "'"
                    Criterios = True
                End If
            End If


            Dim CriterioFecha1 As String = ""
            If Trim(txt_busqueda1.Text) <> "" Then
                If IsDate(txt_busqueda1.Text) Then
                    CriterioFecha1 = " AND tfecha <='" & txt_busqueda1.Text & "'"
                    Criterios = True
                End If
            End If

            Dim Criterioremesa As String = ""
            If Trim(txt_busqueda2.Text) <> "" Then
                If IsNumeric(txt_busqueda2.Text) Then
                    ' Converting through CDbl and InvariantCulture writes the number with a dot.
                    ' Under a culture that uses a comma, an input of 2,5 becomes 2.5 in the SQL.
                    Criterioremesa = " and tnumremesa =" & CDbl(txt_busqueda2.Text).ToString(Globalization.CultureInfo.InvariantCulture)
                    Criterios = True
                End If
            End If


            Dim CriterioRemesado As String = ""
            If CheckBox1.Checked = True Then
                CriterioRemesado = " and tremesado=0 "
                Criterios = True
            End If

            Dim criterioTnombre As String = ""
            If Trim(txt_busqueda4.Text) <> "" Then
                ' Doubling single quotes keeps a name such as O'Brien inside the LIKE literal. The
                ' % on both sides matches the text anywhere in tnombre.
                criterioTnombre = " and tnombre like '%" & Replace(txt_busqueda4.Text, "'", "''") & "%' "
                Criterios = True
            End If

            Dim criterioTnutiliza As String = ""
            If ComboBox1.Text <> "TODOS" Then
                criterioTnutiliza = " and tempresa ='" & Replace(ComboBox1.Text, "'", "''") & "' "
                Criterios = True
            End If

            ' The 1=1 condition lets every optional clause start with AND, whichever of them are
            ' present.
            Dim sql As String = "select TClave,tCodigo,tNombre,TConcepto,TImporte,tfecha,tempresa,TnumREmesa from transferencias where 1=1 "
            Dim sql2 As String = " order by tclave DESC"
            sql = sql & CriterioFecha0 & CriterioFecha1 & Criterioremesa & CriterioRemesado & criterioTnombre & criterioTnutiliza & sql2
            LlenarGrid(sql, DataGridView1)
            ' When LlenarGrid fails, it clears the rows of the previous table, so this count then
            ' shows zero instead of the old result.
            lbl_Resultados.Text = "Total resultados: " & (DataGridView1.RowCount)

        Catch ex As Exception
            AlmacenarERROR("Incidencia-soporte", ex.Message, "fTransferencias - buscarTransacciones", False)
        End Try
    End Sub

    Private Sub cmd_buscar_Click(sender As Object, e As EventArgs) Handles cmd_buscar.Click
        buscarTransacciones()
    End Sub

    ''' <summary>
    ''' Each call builds a new DataSet and binds its first table, replacing the grid's previous data
    ''' source.
    ''' </summary>
    Private Sub LlenarGrid(query As String, ByVal dataGrid As DataGridView)
        Me.Cursor = Cursors.WaitCursor
        Try
            dataGrid.Visible = True
            Dim da As New SqlDataAdapter
            Dim ds As New DataSet
            da = New SqlDataAdapter(query, cn)
            da.Fill(ds)
            dataGrid.DataSource = ds.Tables(0)

            ' Every column name used here must be in the query's select list, spelt as there.
            dataGrid.Columns("tCodigo").Width = 65
            dataGrid.Columns("TImporte").DefaultCellStyle.Format = "#,##0.00"
            dataGrid.Columns("TImporte").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dataGrid.Columns("tfecha").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dataGrid.Columns("tempresa").Width = 65
            dataGrid.Columns("TImporte").Width = 70
            dataGrid.Columns("TnumREmesa").Width = 50
            dataGrid.Columns("TClave").Visible = False

        Catch ex As Exception
            AlmacenarERROR("Incidencia-soporte", ex.Message, "fTransferencias - LlenarGrid", False)
            ' Only a grid already bound to a DataTable is emptied. On the first failed load there
            ' is nothing to clear.
            If TypeOf dataGrid.DataSource Is DataTable Then
                DirectCast(dataGrid.DataSource, DataTable).Rows.Clear()
            End If
        End Try
        ' The cursor is reset after the Try block, so it returns to normal whether the fill
        ' succeeded or the error was handled in Catch.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub DeLiquidacionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeLiquidacionesToolStripMenuItem.Click
        'actualizar la liquidacion para detectar las ultimas liquidaciones antes de llenar el grid
        Check_Liquidaciones()
        ' Passing True resets all filters, so the reloaded list uses the default criteria and not
        ' whatever the user had typed.
        buscarTransacciones(True)
    End Sub

    ''' <summary>
    ''' This form is handed over as ftransfe, and Nuevo is set to True. Label4_Click opens the same
    ''' form without setting either.
    ''' </summary>
    Private Sub NuevaTransferencia()
        Dim Nueva As New fNuevaTransferencia
        Nueva.ftransfe = Me
        Nueva.Nuevo = True
        Nueva.Show()
    End Sub


    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        NuevaTransferencia()
    End Sub


End Class

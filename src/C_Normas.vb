' Lets the user pick a norma code for the fCONTRATOS form held in L_fcontratos, either from a grid
' filled by any query passed to Mostrar or from a three-level tree built by CargarArbol from a
' given table. Both views query through the shared connection cn. Double-clicking a grid row, or
' pressing CmdNorma with a tree node selected, writes the code into L_fcontratos.Norma, calls
' Escribir_Definicion_Tarifa and closes the form. The caller sets L_fcontratos first, and calls
' CargarArbol before tree selections, because AfterSelect reads the table name it stores.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.Common


Public Class C_Normas
    ''' <summary>
    ''' Set by the caller; if it is Nothing, the selection handlers fail inside their Try, log the
    ''' error, and the form still closes.
    ''' </summary>
    Public L_fcontratos As fCONTRATOS
    ''' <summary>
    ''' Table name stored by CargarArbol and reused by miTreeView_AfterSelect; it is concatenated
    ''' into the SQL text.
    ''' </summary>
    Private TablaNormas As String

    Private Sub CmdSalir_Click(sender As Object, e As EventArgs) Handles CmdSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Grid mode: hides the tree and tariff controls and binds the first result table of the query
    ''' to the grid. Failures only show a message box; they are not logged.
    ''' </summary>
    Sub Mostrar(query As String)
        CmdNorma.Visible = False
        lblTarifaVisado.Visible = False
        lblTarifaV.Visible = False
        lblTarifaRegistro.Visible = False
        lblTarifaR.Visible = False
        miTreeView.Visible = False
        DataGridView1.Visible = True

        Try
            Dim da As New SqlClient.SqlDataAdapter
            Dim ds As New DataSet

            da = New SqlClient.SqlDataAdapter(query, cn)
            da.Fill(ds)

            DataGridView1.DataSource = ds.Tables(0)

        Catch ex As Exception
            MsgBox("Incidencia-119", MsgBoxStyle.Exclamation, "C_Normas  Mostrar ")
        End Try
    End Sub

    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' A click on the column header gives RowIndex -1.
        If e.RowIndex < 0 Then Exit Sub
        Try
            ' Column 0 of the bound query must hold the norma code; Option Strict Off lets the
            ' cell value convert implicitly to String.
            L_fcontratos.Norma.Text = DataGridView1.Rows(e.RowIndex).Cells(0).Value
            L_fcontratos.Escribir_Definicion_Tarifa(L_fcontratos.Norma.Text)
        Catch ex As Exception
            AlmacenarERROR("Incidencia-119", ex.Message, "sub_cmdTarifa ", False)
        End Try

        Me.Close()
    End Sub

    Private Sub C_Normas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Tree mode: roots are rows with Hijo0='S'; each root's children have Hijo1='S' and
    ''' Dependiente equal to the root's norma; grandchildren have Hijo2='S' and depend on the child.
    ''' Every node's key is its norma, which AfterSelect and AsignarTarifa read back. One query runs
    ''' per parent: 3 roots with 4 children each make 1 + 3 + 12 = 16 queries.
    ''' </summary>
    Sub CargarArbol(Tabla As String)
        TablaNormas = Tabla
        CmdNorma.Visible = True
        lblTarifaVisado.Visible = True
        lblTarifaV.Visible = True
        lblTarifaRegistro.Visible = True
        lblTarifaR.Visible = True
        miTreeView.Visible = True
        DataGridView1.Visible = False

        Try
            Dim instruccion As String
            Dim tabla0 As New DataTable
            Dim tabla1 As New DataTable
            Dim tabla2 As New DataTable

            Dim comando0 As SqlCommand
            Dim comando1 As SqlCommand
            Dim comando2 As SqlCommand

            'Nodo hijo0
            instruccion = "SELECT  * FROM  " & TablaNormas & "  WHERE Hijo0='S' ORDER BY norma"
            comando0 = New SqlCommand(instruccion, cn)

            tabla0 = New DataTable
            tabla0.Load(comando0.ExecuteReader)
            tabla0.TableName = "TABLALECTURA"

            ' Holds the position of the root just added, so its children are attached by index
            ' rather than by key.
            Dim indice0 As Integer = 0
            'Rellena los nodos hijos0 
            For Each fila0 As DataRow In tabla0.Rows

                miTreeView.Nodes.Add(fila0.Item("norma"), fila0.Item("norma") & " - " & fila0.Item("descripcion"))

                instruccion = "SELECT * FROM  " & TablaNormas & "  where Hijo1='S' and Dependiente=@Dependiente ORDER BY norma"
                comando1 = New SqlCommand(instruccion, cn)
                comando1.Parameters.AddWithValue("@Dependiente", fila0.Item("norma"))

                tabla1 = New DataTable
                tabla1.Load(comando1.ExecuteReader)
                tabla1.TableName = "TABLALECTURA1"

                Dim indice1 As Integer = 0
                'Rellena los nodos hijos1 
                For Each fila1 As DataRow In tabla1.Rows
                    miTreeView.Nodes.Item(indice0).Nodes.Add(fila1.Item("norma"), fila1.Item("norma") & " - " & fila1.Item("descripcion"))

                    instruccion = "SELECT * FROM  " & TablaNormas & "  where Hijo2='S' and Dependiente=@Dependiente ORDER BY norma"
                    comando2 = New SqlCommand(instruccion, cn)
                    comando2.Parameters.AddWithValue("@Dependiente", fila1.Item("norma"))

                    tabla2 = New DataTable
                    tabla2.Load(comando2.ExecuteReader)
                    tabla2.TableName = "TABLALECTURA2"

                    'Rellena los nodos hijos2 
                    For Each fila2 As DataRow In tabla2.Rows
                        miTreeView.Nodes(indice0).Nodes(indice1).Nodes.Add(fila2.Item("norma"), fila2.Item("norma") & " - " & fila2.Item("descripcion"))
                    Next fila2

                    ' Keeps indice1 equal to the position of the next child under the current
                    ' root; it restarts at 0 for each root.
                    indice1 += 1

                    tabla2 = Nothing
                    comando2 = Nothing
                Next fila1


                tabla1 = Nothing
                comando1 = Nothing
                indice0 += 1

            Next fila0

            tabla0 = Nothing
            comando0 = Nothing

        Catch ex As Exception

            ' The first failure stops the load; nodes added so far stay in the tree.
            AlmacenarERROR("Incidencia-316", ex.Message, "C_Normas", False)

        End Try
    End Sub

    ''' <summary>
    ''' Looks up the selected key in TablaNormas and shows both tariffs. With several matching rows
    ''' the last one wins; with none, the labels keep their previous text. For example, 1234.5
    ''' formats as "1,234.50 €", with separators following the current culture.
    ''' </summary>
    Private Sub miTreeView_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles miTreeView.AfterSelect
        Dim tabla As New DataTable
        Dim comando As SqlCommand

        Try
            Dim norma As String
            Dim instruccion As String

            norma = miTreeView.SelectedNode.Name

            instruccion = "SELECT * FROM " & TablaNormas & " WHERE norma=@norma"
            comando = New SqlCommand(instruccion, cn)
            comando.Parameters.AddWithValue("@norma", norma)

            tabla = New DataTable
            tabla.Load(comando.ExecuteReader)
            tabla.TableName = "TABLALECTURA"

            For Each fila As DataRow In tabla.Rows
                lblTarifaVisado.Text = Format(fila.Item("tarifavisado"), "##,##0.00 €")
                lblTarifaRegistro.Text = Format(fila.Item("tarifaregistro"), "##,##0.00 €")
            Next fila

            tabla = Nothing
            comando = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-317", ex.Message, "miTreeView_Click ", False)
        End Try

    End Sub


    Private Sub CmdNorma_Click(sender As Object, e As EventArgs) Handles CmdNorma.Click
        AsignarTarifa()
    End Sub

    ''' <summary>
    ''' If no node is selected, SelectedNode is Nothing, the exception is logged, and the form
    ''' closes anyway.
    ''' </summary>
    Private Sub AsignarTarifa()
        Try
            L_fcontratos.Norma.Text = miTreeView.SelectedNode.Name
            L_fcontratos.Escribir_Definicion_Tarifa(L_fcontratos.Norma.Text)
        Catch ex As Exception
            AlmacenarERROR("Incidencia-119", ex.Message, "miTreeView_DoubleClick ", False)
        End Try

        Me.Close()
    End Sub
End Class

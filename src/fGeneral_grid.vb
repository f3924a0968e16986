''' <summary>
''' Shows the rows returned by an SQL query in an editable grid and writes the user's edits back to
''' the database. CargarGrid builds a data adapter from the query and the connection cn, fills a
''' DataTable and binds it to the grid through MiEnlazador. The save button pushes changes through
''' that same adapter, so CargarGrid must run before any save. The password button writes the result
''' of Encriptar on the upper-cased input into the selected row, and that value reaches the database
''' only when the user saves.
''' </summary>
Public Class fGeneral_Grid
    Public ADAPTADOR As SqlClient.SqlDataAdapter
    Private MiEnlazador As New BindingSource
#Region "DIBUJAR IMPRIMIR"
    Private Sub fGeneral_Grid_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
#End Region


#Region "FUNCIONES GRID"

    Public Sub CargarGrid(ByVal vsql As String)
        Try

            ADAPTADOR = New SqlClient.SqlDataAdapter(vsql, cn)
            ' The command builder generates the insert, update and delete commands used by
            ' ADAPTADOR.Update, so the query must return a key column for updates and deletes to
            ' work.
            Dim micb As New SqlClient.SqlCommandBuilder(ADAPTADOR)

            Dim Tabla As New DataTable
            Tabla.Locale = System.Globalization.CultureInfo.InvariantCulture
            ADAPTADOR.Fill(Tabla)
            MiEnlazador.DataSource = Tabla
            midatagrid.DataSource = MiEnlazador
            midatagrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells


        Catch ex As Exception
            lblMensajes.Text = ex.Message
            lblMensajes.Visible = True
        End Try
    End Sub

    Private Sub GuardarDatos()
        Try
            ' Update sends only the rows changed since the last Fill or Update.
            ADAPTADOR.Update(CType(MiEnlazador.DataSource, DataTable))
            lblMensajes.Text = "GUARDADO CORRECTAMENTE"
            lblMensajes.Visible = True

        Catch ex As Exception
            lblMensajes.Text = "No se ha podido guardar"
            lblMensajes.Visible = True
            Call AlmacenarERROR("Incidencia-55", ex.Message, "fgeneral_Grid GuardarDatos", False)
            Beep()

        End Try
    End Sub

#End Region


#Region "BOTONES"
    Private Sub btn_guardar_Click(sender As Object, e As EventArgs) Handles btn_guardar.Click
        Call GuardarDatos()
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub




    Private Sub usuarios_cmdpassword_Click(sender As Object, e As EventArgs) Handles usuarios_cmdpassword.Click
        Try
            ' The row is taken from the first selected cell. If no cell is selected, this throws,
            ' and the message is shown in lblMensajes.
            Dim nombre As String = Convert.ToString(midatagrid.Rows(midatagrid.SelectedCells(0).RowIndex).Cells("Nombre").Value)
            Dim psw As String = InputBox("Cambio Contraseña", "Cambiar Contraseña para " + nombre, "")
            psw = UCase(psw)
            ' Cancel and empty input both return an empty string, so either one leaves the stored
            ' password unchanged.
            If psw <> "" Then
                Dim PASSWORDCIFRADO As String = Encriptar(psw)
                midatagrid.Rows(midatagrid.SelectedCells(0).RowIndex).Cells("password").Value = PASSWORDCIFRADO
            End If
        Catch ex As Exception
            lblMensajes.Text = ex.Message
            lblMensajes.Visible = True

        End Try
    End Sub
#End Region


End Class

Imports System.Data.SqlClient

Public Class fAgenda_grid
  Public ADAPTADOR As SqlDataAdapter
  Dim MiEnlazador As New BindingSource
  Dim PrimeraVez As Boolean
  Dim L_GridCargadoOk As Boolean = False
  Private Sub fAgenda_grid_Load(sender As Object, e As EventArgs) Handles Me.Load
    RellenarCombo("Select Distinct Departamento as Para From Usuarios UNION Select Usuario as Para from Usuarios", cmbPara, "cn")
    cmbPara.Items.Add("Todos")
    cmbPara.Text = G_Login_S
    CmbPendiente.Text = "SI"
    PrimeraVez = True
    ' Day and month are both 01, so the string gives January 1st of the server year whether the
    ' culture reads dd/MM or MM/dd.
    DtpFini.Value = "01/01/" & G_FechaServidor_S.Year
    DtpFfin.Value = G_FechaServidor_S
    CargarGrid()
  End Sub
  Sub CargarGrid()
    Try

      Dim SQL As String
      Dim SQLF As String
      Dim SQL1 As String
      Dim dpto As String
      Dim IniP1 As String
      Dim IniP2 As String
      ' The culture-independent ISO-style format lets SQL Server read the date literals regardless
      ' of the client's regional settings.
      IniP1 = DtpFini.Value.ToString("yyyy-MM-ddTHH:mm:ss", Globalization.CultureInfo.InvariantCulture)
      IniP2 = DtpFfin.Value.ToString("yyyy-MM-ddTHH:mm:ss", Globalization.CultureInfo.InvariantCulture)


      dpto = LanzarSQL_String("Select Departamento from Usuarios where usuario='" & Replace(cmbPara.Text, "'", "''") & "'", "cn")

      If PrimeraVez = True Then
        ' Usuarios is listed without a join condition, so each notice repeats once per user;
        ' Distinct collapses these repeats back to one row.
        SQL = "SELECT Distinct FechaAviso as Fecha, Para, TituloAviso as Titulo, Observaciones, Pendiente, id" & _
               " FROM Agenda_Avisos " & _
               ", usuarios WHERE FechaAviso <= '" & G_FechaServidor_S.ToString("yyyy-MM-ddTHH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "' and Pendiente='1'"
        SQL1 = " and (Para='" & Replace(cmbPara.Text, "'", "''") & "' or Para='Todos' or Para='" & Replace(dpto, "'", "''") & "') "
      Else
        SQL = "SELECT Distinct FechaAviso as Fecha, Para, TituloAviso as Titulo, Observaciones, Pendiente, id" & _
         " FROM Agenda_Avisos " & _
         ", usuarios WHERE FechaAviso BETWEEN '" & IniP1 & "' AND '" & IniP2 & "'"
        SQL1 = " and (Para='" & Replace(cmbPara.Text, "'", "''") & "' or Para='Todos' or Para='" & Replace(dpto, "'", "''") & "') "

        ' Any text other than SI or NO adds no pending filter, so both pending and completed
        ' notices are listed.
        Select Case UCase(CmbPendiente.Text)
          Case "SI"
            SQL = SQL & " and Pendiente='1'"
          Case "NO"
            SQL = SQL & " and Pendiente='0'"
        End Select

      End If

      If cmbPara.Text <> "Todos" Then SQL = SQL & SQL1

      SQLF = " Order By FechaAviso ASC"
      SQL = SQL & SQLF


      ADAPTADOR = New SqlDataAdapter
      Dim DSDATAGRID As New DataSet
      ADAPTADOR = New SqlDataAdapter(SQL, cn)
      ADAPTADOR.Fill(DSDATAGRID)
      ' The column names used below are the SELECT aliases, so renaming an alias breaks these
      ' lookups.
      midatagrid.DataSource = DSDATAGRID.Tables(0)
      midatagrid.Columns("Titulo").AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
      midatagrid.Columns("Observaciones").AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
      midatagrid.Columns("Observaciones").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
      midatagrid.AutoResizeColumns()
      midatagrid.Columns("Fecha").ReadOnly = True
      midatagrid.Columns("Para").ReadOnly = True
      midatagrid.Columns("Titulo").ReadOnly = True
      midatagrid.Columns("Observaciones").ReadOnly = True
      ' The hidden id column is still read by the double-click and edit handlers to find the
      ' database row.
      midatagrid.Columns("id").Visible = False
      L_GridCargadoOk = True
    Catch ex As Exception
      AlmacenarERROR("Incidencia-286", ex.Message, "CargarGrid - Reclamaciones Propiedad", False)
    End Try

  End Sub


  Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
    Me.Close()
  End Sub

  Private Sub btn_nuevo_Click(sender As Object, e As EventArgs) Handles btn_nuevo.Click
    AvisoAgenda.Show()
  End Sub

  Private Sub midatagrid_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles midatagrid.CellDoubleClick
    ' A RowIndex of -1 is the header row, which has no notice to open.
    If e.RowIndex >= 0 Then
      Dim fav As New AvisoAgenda
      fav.CargarAviso("Select * from Agenda_Avisos where id=" & midatagrid.Rows(e.RowIndex).Cells("id").Value)
      fav.Show()
    End If
  End Sub

  Private Sub CmdBuscar_Click(sender As Object, e As EventArgs) Handles CmdBuscar.Click
    PrimeraVez = False
    CargarGrid()
  End Sub

  ''' <summary>
  ''' Despite its name, this runs on CellEndEdit. Every other visible column is read-only, so the
  ''' edited cell is Pendiente.
  ''' </summary>
  Private Sub midatagrid_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles midatagrid.CellEndEdit
    If L_GridCargadoOk = True Then
      Try
        Dim v As Boolean
        Dim vi As Integer

        v = midatagrid.Rows(e.RowIndex).Cells("Pendiente").Value

        If v = True Then
          vi = 1
        Else
          vi = 0
        End If

        ' The update must report more than zero affected rows; otherwise the user is warned that
        ' the change was not saved.
        If LanzarSQL("UPDATE Agenda_Avisos SET Pendiente= " & vi & " WHERE  id=" & midatagrid.Rows(e.RowIndex).Cells("id").Value, "cn") > 0 Then
        Else
          MsgBox("No se grabó correctamente la acción")
        End If
      Catch ex As Exception
        AlmacenarERROR("Incidencia-191-6", ex.Message, "Avisos - midatagrid_CellValueChanged", False)
      End Try
    End If
  End Sub
End Class

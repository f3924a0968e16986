' Lists the PDF files found anywhere under a folder in a grid, showing the containing subfolder,
' file name and creation time, with the full path kept in a hidden column. Load shows the course
' header, copies L_ruta into txtRuta and builds the list. listarFicheros reads txtRuta back into
' L_ruta on each run, so a folder chosen with cmdDirectorio is only listed after cmdLimpiar, and
' CmdCarpeta opens the folder last listed. Double-clicking a row opens that file, and CmdBorrar
' deletes the selected file and lists the folder again.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Text.encoding
Imports Newtonsoft

Public Class fFicheros
    ''' <summary>
    ''' Public fields read during Load, so the caller sets them before the form is shown.
    ''' </summary>
    Public L_ncurso As Long
    Public L_nombrecurso As String
    Public L_ruta As String
    Public L_rutabase As String
    Public FormFormacion As fFormacion

    Private Sub fCertificar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            ' A course name of "NULL" is treated like an empty one, and the header then shows only
            ' the number.
            If L_nombrecurso <> "" And L_nombrecurso <> "NULL" Then
                LblExpediente.Text = "TE ENCUENTRAS EN EL CURSO Nº " & L_ncurso & " - " & L_nombrecurso
            Else
                LblExpediente.Text = "TE ENCUENTRAS EN EL CURSO Nº " & L_ncurso
            End If

            txtRuta.Text = L_ruta
            Me.listarFicheros()

        Catch ex As Exception
            AlmacenarERROR("Incidencia-80", ex.Message, "fCertificar_Load", False)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Returns True once at least one PDF has been added. It returns False when the folder has no
    ''' PDFs, or after an error that is shown in a message box.
    ''' </summary>
    Private Function listarFicheros() As Boolean
        Dim tmp_Archivo As String
        Dim Carpeta As String()
        Dim Fichero As System.Data.SqlClient.SqlCommandBuilder
        Dim Fila As DataRow
        Dim App As Object
        Dim i As Integer
        Dim Numero As Integer
        Try

            Dim DS As New DataSet()
            Dim DA As SqlDataAdapter

            ' The aliases give the grid its column names: Subcarpeta, Fichero, Ruta and fecha.
            ' Each file found adds one row to the "NuevoRegistro" table filled from this query.
            Dim select_cmd = "Select texto1 as Subcarpeta, " & _
                            "texto2 as Fichero, " & _
                            "texto3 as Ruta, " & _
                            "fecha1 as fecha " & _
                            "from _temp_Generica"


            DA = New SqlDataAdapter(select_cmd, cn)
            DA.Fill(DS, "NuevoRegistro")
            DGridFicheros.DataSource = DS.Tables("TablaTemporal")
            Fichero = New SqlCommandBuilder(DA)
            DA.InsertCommand = Fichero.GetInsertCommand()

            L_ruta = txtRuta.Text
            ' The search covers all subfolders and matches the "*.pdf" pattern.
            For Each archivo As String In My.Computer.FileSystem.GetFiles(L_ruta, Microsoft.VisualBasic.FileIO.SearchOption.SearchAllSubDirectories, "*.pdf")
                Fila = DS.Tables("NuevoRegistro").Rows.Add()
                tmp_Archivo = archivo
                ' Splitting on "\" (and on "/", Mono's separator) leaves the file name last, so index
                ' Numero-2 is the folder that holds the file. For example, with root "C:\Cursos\12",
                ' "C:\Cursos\12\Actas\a.pdf" gives "Actas", and "C:\Cursos\12\a.pdf" gives "12".
                Carpeta = tmp_Archivo.Split("\/".ToCharArray())
                Numero = Carpeta.Length

                ' Only the last pass, where i equals Numero-2, writes to the row, so the loop just
                ' picks the element before the file name.
                For i = 0 To Numero - 2
                    If i = Numero - 2 Then
                        Dim texto = Carpeta(i)
                        ' A file whose folder is the root path itself is shown as "\".
                        If String.Equals(IO.Path.GetDirectoryName(archivo).TrimEnd("\"c), IO.Path.GetFullPath(L_ruta).TrimEnd("\"c), StringComparison.OrdinalIgnoreCase) Then
                            Fila("Subcarpeta") = "\"
                        Else
                            Fila("Subcarpeta") = Carpeta(i)
                        End If
                    End If

                Next i

                listarFicheros = True
                Fila("Fichero") = IO.Path.GetFileName(archivo)
                Fila("fecha") = IO.File.GetCreationTime(archivo)
                Fila("Ruta") = archivo
                DA.Fill(DS)

                DGridFicheros.DataSource = DS.Tables("NuevoRegistro")
                DGridFicheros.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                DGridFicheros.Columns("Ruta").Visible = False
                ' This runs inside the loop, so row 0 always exists here, and the grid starts with
                ' no row highlighted.
                DGridFicheros.Rows(0).Selected = False


            Next

        Catch ex As Exception
            listarFicheros = False
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Function

    Private Sub cmdDirectorio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDirectorio.Click
        FolderBrowserDialog1.SelectedPath = txtRuta.Text
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            txtRuta.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub CmdCarpeta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCarpeta.Click
        Process.Start(L_ruta)
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The hidden Ruta cell holds the full path that Process.Start opens. A header double-click has
    ''' RowIndex -1, so it ends in the message box.
    ''' </summary>
    Private Sub DGridFicheros_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGridFicheros.CellDoubleClick
        Try


            Process.Start(DGridFicheros.Rows(e.RowIndex).Cells("Ruta").Value)
        Catch ex As Exception
            MsgBox("Fichero con problemas" & ex.Message)
        End Try
    End Sub

    Private Sub CmdBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdBorrar.Click
        Try
            ' The path comes from the row of the first selected cell, while the name in the
            ' confirmation comes from column 1 of CurrentRow.
            Dim rutaBorrado As String = DGridFicheros.Rows(DGridFicheros.SelectedCells(0).RowIndex).Cells("Ruta").Value
            Dim Fichero As String = DGridFicheros.CurrentRow.Cells(1).Value
            ' The file is deleted only if it still exists and the user answers OK, and the list is
            ' then rebuilt from txtRuta.
            If IO.File.Exists(rutaBorrado) Then
                If MsgBox("¿Está seguro que desea eliminar el fichero, " & Fichero & "?", MsgBoxStyle.Information + MsgBoxStyle.OkCancel, "Firma Digital") = MsgBoxResult.Ok Then

                    IO.File.Delete(rutaBorrado)
                    L_ruta = txtRuta.Text
                    Me.listarFicheros()
                End If
            End If
        Catch ex As Exception
            ' Errors here are logged without any message to the user.
            funcionesGenerales.AlmacenarERROR("Incidencia-98", ex.Message, "Firmador-Sellador", False)
            Exit Sub
        End Try
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Me.listarFicheros()
    End Sub

End Class

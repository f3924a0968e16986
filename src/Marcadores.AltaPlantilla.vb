' Saves a file name and description pair typed into the form as a new row in
' Aux_Busqueda_Colegiados_Marcadores, then reloads the grid; a second button opens a web address.
Imports ClosedXML.Excel
Imports System.IO
Partial Public Class Marcadores
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtdescripcion As System.Windows.Forms.TextBox
    Friend WithEvents txtArchivo As System.Windows.Forms.TextBox

    Private Sub cmdNotasHistorico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNotasHistorico.Click

        Dim archivo As String = Trim(txtArchivo.Text)
        Dim descripcion As String = Trim(txtdescripcion.Text)
        Dim insert As String = ""
        ' Both trimmed fields must be non-empty, otherwise nothing is written.
        If (archivo <> "" And descripcion <> "") Then
            ' Each single quote is doubled so the text stays inside its SQL string literal.
            insert = "INSERT INTO Aux_Busqueda_Colegiados_Marcadores (archivo,descripcion) VALUES('" & archivo.Replace("'", "''") & "','" & descripcion.Replace("'", "''") & "')"

            ' A result of zero or less is reported as nothing saved.
            If funcionesGenerales.LanzarSQL(insert, "cn") <= 0 Then
                MsgBox("No se grabo la información")
            End If

            ' The grid reloads even when the insert reported no rows.
            Call CargarGrid()
        Else
            MsgBox("Debe rellenar todos los campos")
        End If
    End Sub


    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Dim Path As String = "http://portal.example/imprimir/"
        ' The address is handed to the shell, which opens it with the default handler.
        Process.Start(Path)
    End Sub

End Class

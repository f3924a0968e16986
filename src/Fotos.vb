''' <summary>
''' Shows an image in PictureBox1, using BuscarFoto or BuscarFotoFirma depending on the option text
''' given to CargarImg.
''' </summary>
Public Class Fotos

    Public Sub CargarImg(ByVal opcion As String, ByVal img As String)
        If opcion = "Foto" Then
            BuscarFoto(img, PictureBox1)
        End If
        ' An option matching neither "Foto" nor "Firma" loads nothing, and only the signature
        ' option renames the form.
        If opcion = "Firma" Then
            Me.Text = "FotoFirma"
            BuscarFotoFirma(img, PictureBox1)
        End If
    End Sub

End Class

''' <summary>
''' Creates, edits and deletes rows of the Agenda_Avisos table. Calling CargarAviso with a query
''' puts the form in edit mode by setting its caption to "Modificar Aviso". Load, save and delete
''' all test that caption, to choose between update and insert and to show the delete button, so
''' CargarAviso is expected to run before the form is shown. The loaded row's id is kept in IdAviso
''' for the update and the delete. After a successful save or delete, the grid on fAgenda_grid is
''' reloaded and the form closes.
''' </summary>
Public Class AvisoAgenda

    ''' <summary>
    ''' Set only by CargarAviso, so for a new aviso it keeps its default of 0 and is never used.
    ''' </summary>
    Dim IdAviso As Integer


    Private Sub AvisoAgenda_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' In edit mode CargarAviso has already filled the combo and the date, so neither is set again.
        If Me.Text <> "Modificar Aviso" Then
            RellenarCombo("Select Distinct Departamento as Para From Usuarios UNION Select Usuario as Para from Usuarios", cmbPara, "cn")
            cmbPara.Items.Add("Todos")
            ' A new aviso defaults to the logged-in user as recipient and to the server's date.
            cmbPara.Text = G_Login_S
            avisoFecha.Value = G_FechaServidor_S

        End If


        ' Setting MaxLength does not cut text already loaded by CargarAviso, so longer stored
        ' values stay until edited.
        txtTitulo.MaxLength = 50
        txtObserv.MaxLength = 200

        If Me.Text = "Modificar Aviso" Then
            btnEliminar.Visible = True
        End If

    End Sub

  
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The query must return the columns id, FechaAviso, Pendiente, TituloAviso, Para and
    ''' Observaciones. If it returns several rows, the last one fills the form. Any error is
    ''' swallowed, which leaves the form in edit mode with whatever fields were set.
    ''' </summary>
    Sub CargarAviso(vsql)
        Me.Text = "Modificar Aviso"
        RellenarCombo("Select Distinct Departamento as Para From Usuarios UNION Select Usuario as Para from Usuarios", cmbPara, "cn")
        cmbPara.Items.Add("Todos")

        Dim cmd As New SqlClient.SqlCommand()
        Dim tabla As New DataTable()
        Try
            cmd = New SqlClient.SqlCommand(vsql, cn)
            tabla.TableName = "Tabla"
            tabla.Load(cmd.ExecuteReader)

            For Each fila As DataRow In tabla.Rows

                IdAviso = fila("id")
                avisoFecha.Value = fila("FechaAviso")
                checkPendiente.Checked = fila("Pendiente")
                txtTitulo.Text = fila("TituloAviso")
                cmbPara.Text = fila("Para")
                ' Only Observaciones is checked for DBNull, and a null there shows as an empty
                ' box.
                If Not IsDBNull(fila("Observaciones")) Then
                    txtObserv.Text = fila("Observaciones")
                Else
                    txtObserv.Text = ""
                End If


            Next

        Catch ex As Exception

        End Try


    End Sub
  
    Private Sub btn_guardar_Click(sender As Object, e As EventArgs) Handles btn_guardar.Click

        Dim titulo As String = txtTitulo.Text
        Dim obsev As String = txtObserv.Text
        Dim fecha As Date = avisoFecha.Value
        Dim para As String = cmbPara.Text
        Dim pen As Boolean
        Dim sql As String

        If checkPendiente.Checked = True Then
            pen = True
        Else
            pen = False
        End If

        Try
            ' Title and recipient are required, while observations may be empty.
            If txtTitulo.Text <> "" And cmbPara.Text <> "" Then

                If Me.Text = "Modificar Aviso" Then

                    ' Single quotes are doubled, so O'Neil is stored from 'O''Neil'. Pendiente is
                    ' concatenated as the text True or False.
                    sql = "UPDATE Agenda_Avisos SET FechaAviso=@fecha,TituloAviso='" & titulo.Replace("'", "''") & "',Observaciones='" & obsev.Replace("'", "''") & "',Para='" & para.Replace("'", "''") & "',Pendiente='" & pen & "'  WHERE id='" & IdAviso & "'"
                Else

                    sql = "INSERT INTO Agenda_Avisos (FechaAviso,TituloAviso,Observaciones,Para,Pendiente)VALUES (@fecha,'" & titulo.Replace("'", "''") & "','" & obsev.Replace("'", "''") & "','" & para.Replace("'", "''") & "','" & pen & "')"
                End If

                ' The date goes as a parameter, so the server reads it whatever its date order. A
                ' result of zero or more counts as saved, while deleting requires more than zero.
                Dim cmd As New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@fecha", fecha)
                If cmd.ExecuteNonQuery() >= 0 Then
                    fAgenda_grid.CargarGrid()
                    Me.Close()

                Else
                    MsgBox("No se ha podido guardar el aviso")
                End If
            Else
                MsgBox("Introduzca los campos obligatorios")
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-191-9", ex.Message, "AvisoAgenda - btn_guardar_Click", False)
            MsgBox("No se ha podido guardar el aviso")
        End Try
     

    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        If MsgBox("Va a proceder a BORRAR el siguiente aviso" & vbCrLf & "Titulo: " & txtTitulo.Text & vbCrLf & "Fecha: " & avisoFecha.Value & vbCrLf & "Para: " & cmbPara.Text & vbCrLf & "¿Desea Continuar?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then

            ' Unlike saving, deleting treats zero rows affected as failure, so an aviso already
            ' removed shows the error message.
            Dim retorno As Long = LanzarSQL("Delete from Agenda_Avisos where id= " & IdAviso, "cn")

            If retorno > 0 Then
                fAgenda_grid.CargarGrid()
                Close()
            Else
                MsgBox("No se eliminó el aviso")
            End If
        End If
    End Sub
End Class

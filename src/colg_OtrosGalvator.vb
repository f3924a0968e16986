Imports System.Data.SqlClient
Public Class Colg_OtrosGalvator
    Private Sub Colg_OtrosGalvator_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load


    End Sub
    'Para exportar', actualizar
    Private Sub cmdAsignarCodigo2_Click(sender As System.Object, e As System.EventArgs) Handles cmdAsignarCodigo2.Click
        Dim sql As String
        'Exportación del registro del colegiado
        sql = "Select * from colegiados where ccolegiadooficial='" + Replace(Sub_ccolegiado, "'", "''") + "'"
        If exportar_colegiados(sql) = True Then
            LABEL.Text = "Exportación Completada"
            LABEL.Visible = True
        Else
            LABEL.Text = "Exportación con incidencias"
            LABEL.Visible = True
        End If
    End Sub
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim sql As String

        'Exportación del registro del colegiado
        sql = "Select * from colegiados where ccolegiadooficial='" + Replace(Sub_ccolegiado, "'", "''") + "'"
        If exportar_colegiados(sql) = True Then
            ' Almacenar writes its own message to LABEL when it fails, so nothing is set here on
            ' that path.
            If Almacenar() Then
                LABEL.Text = "Exportación Completada"
                LABEL.Visible = True
            End If
        Else
            LABEL.Text = "Exportación con incidencias"
            LABEL.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Sets the member key that both buttons and Almacenar later use to find the record, so it must
    ''' run before either button is used. It then fills the user and password boxes with defaults
    ''' chosen by province prefix.
    ''' </summary>
    Public Sub MostrarColegiado(vccolegiado_Oficial As String, vDNI As String)
        Dim Sql As String
        Sub_ccolegiado = vccolegiado_Oficial
        Sql = "Select usuario,clave from colegiados where ccolegiadooficial=@ccolegiadooficial"
        Dim dtLectura As New DataTable, cmdAgentes As SqlCommand

        Try
            ' The defaults depend on the prefix. For "GR" both boxes get the DNI. For "IB" both
            ' are cleared. For any unlisted prefix the official number goes in the user box and
            ' the DNI in the password box.
            Select Case G_ProvinciaColegio_Prefijo
                Case "CO"
                    usuario.Text = vDNI
                    clave.Text = vccolegiado_Oficial
                Case "IB"
                    usuario.Text = ""
                    clave.Text = ""
                Case "GR"
                    usuario.Text = vDNI
                    clave.Text = vDNI
                Case Else
                    usuario.Text = vccolegiado_Oficial
                    clave.Text = vDNI
            End Select

            dtLectura.TableName = "TablaLectura"
            cmdAgentes = New SqlCommand(Sql, cnExtranet)
            ' If Sub_ccolegiado is Nothing, an empty string is sent instead, so the query matches
            ' no row rather than failing on a null parameter.
            cmdAgentes.Parameters.AddWithValue("@ccolegiadooficial", If(Sub_ccolegiado, ""))
            dtLectura.Load(cmdAgentes.ExecuteReader)

            'Pasamos los campos de la tabla a los campos de visualización
            For Each row As DataRow In dtLectura.Rows
                If Not IsDBNull(row("usuario")) Then usuario.Text = row("usuario")
                If Not IsDBNull(row("clave")) Then clave.Text = row("clave")
            Next
            dtLectura = Nothing
            cmdAgentes = Nothing

        Catch ex As Exception
            LABEL.Text = ex.Message
            LABEL.Visible = True
            AlmacenarERROR("Incidencia-41", ex.Message, "Colg_OtrosColeg - MostrarColegiado", False)
        End Try

    End Sub
    ''' <summary>
    ''' Loads the member's row, copies the two text boxes into it and writes it back. It returns
    ''' True only if the update completes.
    ''' </summary>
    Private Function Almacenar() As Boolean
        Dim dataAdapter As New SqlClient.SqlDataAdapter
        Dim dataSet As New DataSet
        Almacenar = False
        Try
            Cursor = Cursors.WaitCursor
            Dim sql As String
            sql = "Select ccolegiado,usuario,clave from Colegiados where ccolegiadooficial=@ccolegiadooficial"
            dataAdapter = New SqlClient.SqlDataAdapter(sql, cnExtranet)
            dataAdapter.SelectCommand.Parameters.AddWithValue("@ccolegiadooficial", If(Sub_ccolegiado, ""))
            dataAdapter.Fill(dataSet, "TABLA")

            ' The builder derives the UPDATE from the SELECT above, so only the selected columns
            ' can be written back.
            Dim objCommandBuilder As New SqlClient.SqlCommandBuilder(dataAdapter)
            dataAdapter.UpdateCommand = objCommandBuilder.GetUpdateCommand()


            Dim myDataRow As DataRow
            ' Only the first matching row is edited. If no row matches, this throws, and the catch
            ' reports the record as not saved.
            myDataRow = dataSet.Tables("TABLA").Rows(0)

            ' An empty box stores NULL, but a box holding only spaces is not empty. For example, "
            ' " is trimmed to "" and stored as an empty string.
            If usuario.Text <> "" Then
                myDataRow("usuario") = Trim(usuario.Text)
            Else
                myDataRow("usuario") = DBNull.Value
            End If

            If clave.Text <> "" Then
                myDataRow("clave") = Trim(clave.Text)
            Else
                myDataRow("clave") = DBNull.Value
            End If

            dataAdapter.Update(dataSet, "TABLA")
            LABEL.Text = "Actualizado Correctamente"
            LABEL.Visible = True
            Almacenar = True

        Catch ex As Exception
            LABEL.Text = "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!"
            LABEL.Visible = True
            Almacenar = False
            AlmacenarERROR("Incidencia-40", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" + ex.Message, "Colg_OtrosColeg.Almacenar", False)
        End Try

        ' Runs after both the success and failure paths, so the wait cursor is always reset.
        Cursor = Cursors.Default
    End Function
    ''' <summary>
    ''' Official member number, set by MostrarColegiado and read by both buttons and Almacenar.
    ''' </summary>
    Dim Sub_ccolegiado As String
End Class

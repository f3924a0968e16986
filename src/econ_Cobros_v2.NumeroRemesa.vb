' Handles the collections grid on this form and numbers pending collection remittances. Deleting a
' row re-sums the amounts and updates the totals. The menu handler runs one query per output
' account through Cambia_Numero_remesa_de_COBROS, which gives every matching row the next
' remittance number and writes it back to the database. It then joins the three results in one
' message box. While an Importe cell is being edited, a KeyPress handler on the editing textbox
' turns a typed point into a comma, and it is detached when editing ends.
Imports System.Globalization 'neceasrio para los DECIMALES en BD
Imports System.Data.SqlClient
Imports ClosedXML.Excel
Imports System.Deployment.Application


Partial Public Class econ_Cobros_v2
    Inherits System.Windows.Forms.Form

#Region "TEXTO COBRARps"
    ''' <summary>
    ''' Re-sums column 5 over the rows left after a deletion, rounding to 2 decimals after each
    ''' addition, and subtracts that from the absolute value of TEXTTOTAL; for example, a total of
    ''' 100 with remaining rows of 30 and 50 gives 80 collected and 20 still missing, shown in red.
    ''' </summary>
    Private Sub DataGridView1_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles gridcobros.UserDeletedRow
        'elimina una fila
        Try
            Dim total As Double
            Dim falta
            Dim row As DataGridViewRow
            For Each row In gridcobros.Rows
                total += row.Cells(5).Value
                total = FormatNumber(total, 2)
            Next
            txttotalcobros.Text = total & " €"
            ' Dividing the text by 1 makes Visual Basic convert it to a number, so Math.Abs
            ' compares a negative total by its size.
            falta = Math.Abs(TEXTTOTAL.Text / 1) - total
            falta = FormatNumber(falta, 2)
            txtfalta.Text = falta & " €"
            If falta > 0 Then
                txtfalta.ForeColor = Color.Red
                lblfalta.ForeColor = Color.Red
            End If
        Catch ex As Exception
            funcionesGenerales.AlmacenarERROR("Incidencia-327", "clic en cobros   " & ex.Message, "COBROS", False)
        End Try
    End Sub
#End Region
#Region "SACA numero de remesa COBROS"
    ''' <summary>
    ''' The calls run one after another, and each one reads the maximum number again after the
    ''' previous update. With a maximum of 40, COLEGIO1 gets 41, and COLEGIO2 then gets 42 only if
    ''' COLEGIO1 had rows.
    ''' </summary>
    Private Sub COBROSToolStripMenuItem_Click(sender As Object, e As EventArgs)
        'muestra numero de cobros pendientes
        Dim mensaje$ = ""
        Dim vsql$

        ' rclave is selected so that SqlCommandBuilder has a key to build the UPDATE from.
        vsql$ = "SELECT rclave,RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<=@fecha AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO1' and anulado<>1"
        mensaje$ = "BELLAREX: " & Cambia_Numero_remesa_de_COBROS(vsql$, CStr(G_FechaServidor_S))

        Dim mensaje2$ = ""
        vsql$ = "SELECT rclave, RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<=@fecha AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO2' and anulado<>1"
        mensaje2 = "AGENCIA: " & Cambia_Numero_remesa_de_COBROS(vsql$, CStr(G_FechaServidor_S))

        Dim mensajeFUNDACION$ = ""
        vsql$ = "SELECT rclave, RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<=@fecha AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO3' and anulado<>1"
        mensajeFUNDACION$ = "FUNDACION: " & Cambia_Numero_remesa_de_COBROS(vsql$, CStr(G_FechaServidor_S))
        MsgBox(mensaje$ & vbCrLf & vbCrLf & mensaje2$ & vbCrLf & vbCrLf & mensajeFUNDACION$, MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' Returns a text summary for the message box, either with the number and row count or with the
    ''' error or empty-result text.
    ''' </summary>
    Private Function Cambia_Numero_remesa_de_COBROS(vsql As String, fecha As String) As String
        'pongo numeracion a los cobros que esten con numero de remesa 0
        Dim Numeroderemesa As Long
        ' The catch replaces this text with the error prefix, which the final branch checks.
        Dim mensaje$ = "Remesa Generada correctamente, Nº "
        Dim NumRegistro As Long = 0
        Try

            ' Conexion con la base de datos

            Numeroderemesa = funcionesGenerales.LanzarSQL_Long("Select max(RNumRemesa) from remesas", "cn")
            ' The next number is the highest existing one plus one, starting at 1 when no
            ' remittance exists yet.
            If Numeroderemesa >= 0 Then
                Numeroderemesa = Numeroderemesa + 1
            End If

            '''''*******Inicio Actualización base de datos *************'''''''''''
            ' Creación de objeto DataSet
            Dim ds As New DataSet
            Dim mydataadapter As New SqlDataAdapter(vsql$, cn)
            ' The date is passed as a string and bound to @fecha, so only rows created up to the
            ' server date are numbered.
            mydataadapter.SelectCommand.Parameters.AddWithValue("@fecha", fecha)
            mydataadapter.Fill(ds, "TABLA")

            Dim mycommandBuild As New SqlCommandBuilder(mydataadapter)
            ' The generated UPDATE writes back the changed RNUMREMESA and Rpendiente values of
            ' each loaded row.
            mydataadapter.UpdateCommand = mycommandBuild.GetUpdateCommand


            ' Creación de objeto DataRow que recorra los registros del DataSet
            Dim drow As DataRow
            ' Recorrido de registros
            For Each drow In ds.Tables("TABLA").Rows
                ' Every selected row gets the same number, and once it is no longer 0 the row
                ' falls out of the RNUMREMESA=0 filter on later runs.
                drow("RNUMREMESA") = Numeroderemesa
                drow("Rpendiente") = 1
                NumRegistro += 1
            Next

            ' Actualización del DataSet en la base de datos.

            mydataadapter.Update(ds, "TABLA") 'el update se hace contra la BD

        Catch ex As Exception
            funcionesGenerales.AlmacenarERROR("Incidencia-C3", ex.Message, "econ_COBROS", False)
            mensaje$ = "Incidencia-C3 al generar Remesa: "

        End Try
        ' If Update fails after rows were counted, this branch still runs and joins the error
        ' prefix with the number and the count.
        If NumRegistro > 0 Then
            '''''*******Fin Actualización base de datos *************
            Return mensaje$ + " (" & Numeroderemesa & ")" & vbCrLf & "Cobros procesados " & NumRegistro
        ElseIf mensaje$.StartsWith("Incidencia-C3") Then
            ' An error occurred before any row was read.
            Return mensaje$
        Else
            Return " Ningún COBRO pendiente"

        End If
    End Function
    ''' <summary>
    ''' dText holds the editing control so that CellEndEdit can remove the same handler. Without
    ''' that removal, handlers would pile up on the reused editing control each time a cell is
    ''' edited.
    ''' </summary>
    Private Sub dataGridView1_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles gridcobros.EditingControlShowing
        Try
            Dim columna As Integer
            columna = gridcobros.CurrentCell.ColumnIndex

            If gridcobros.Columns(columna).Name = "Importe" Then
                dText = DirectCast(e.Control, DataGridViewTextBoxEditingControl)
                AddHandler dText.KeyPress, AddressOf dText_KeyPress
            End If
        Catch ex As Exception
            funcionesGenerales.AlmacenarERROR("Incidencia-325", "clic en cobros   " & ex.Message, "COBROS", False)
        End Try
    End Sub

    Private Sub dataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles gridcobros.CellEndEdit
        Try
            Dim columna As Integer
            columna = gridcobros.CurrentCell.ColumnIndex

            If gridcobros.Columns(columna).Name = "Importe" Then
                RemoveHandler dText.KeyPress, AddressOf dText_KeyPress
            End If
        Catch ex As Exception
            funcionesGenerales.AlmacenarERROR("Incidencia-326", "clic en cobros   " & ex.Message, "COBROS", False)
        End Try
    End Sub


    ''' <summary>
    ''' A point typed while editing Importe is swapped for a comma, so the amount is entered with a
    ''' comma as its decimal separator.
    ''' </summary>
    Private Sub dText_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar.ToString = "." Then
            e.KeyChar = ","
        End If
    End Sub
#End Region



End Class

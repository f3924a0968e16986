' Backs a registry form whose search grid lists entry and exit records. Clicking a row loads that
' record in modify mode, and double-clicking opens its attached PDF. Column 9 of the grid holds
' the attachment file name, which is read relative to G_RutaEntradaSalida. The form can also pick
' a replacement file, print a registration stamp, and work out the next registry number. The value
' of tipo_operacion decides which table and which prefix that number uses.
Imports System.Data.SqlClient

Partial Public Class frm_registros_generales
    Inherits System.Windows.Forms.Form

    Private Sub G_Busqueda_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles G_Busqueda.CellDoubleClick
        Try
            ' Negative row indexes come from header clicks, so those are ignored.
            If (e.RowIndex >= 0) Then

                Dim Fic As New ProcessStartInfo

                Fic.UseShellExecute = True
                ' A null cell in column 9 makes ToString throw, which lands in the Catch just like
                ' a missing file does.
                Fic.FileName = G_RutaEntradaSalida & G_Busqueda.Rows(e.RowIndex).Cells(9).Value.ToString
                If Fic.FileName.Contains(".pdf") Then
                    ' UseShellExecute lets the operating system open the PDF with its associated
                    ' viewer; names without ".pdf" are silently skipped.
                    Process.Start(Fic)
                End If
            End If
        Catch
            MsgBox("El fichero no existe")
        End Try

    End Sub

    Private Sub G_Busqueda_CellSelected(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles G_Busqueda.CellClick
        Dim accion As String
        If e.RowIndex >= 0 Then
            accion = G_Busqueda.Rows(e.RowIndex).Cells(9).Value.ToString
            ' An empty column 9 means the record has no attachment, so the form offers to add one
            ' and hides the replace button.
            If accion = "" Then
                B_ExAbrir.Text = "Añadir..."
                TB_Fichero.Enabled = True
                B_Modificar.Visible = False
            Else
                B_Modificar.Visible = True
            End If
        End If
    End Sub


    Private Sub frm_registros_generales_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ToolTip1.SetToolTip(Me.lblcsv, "Código de Verificación de Documentos Electrónicos" & vbCrLf & "Un solo click para pegar en el Portapapeles")
        ' The list is cleared first so a reload does not duplicate entries; index 0, "Otros", is
        ' the default criterion.
        Otros.Items.Clear()
        Otros.Items.Add("Otros")
        Otros.Items.Add("Numero Registro")
        Otros.Items.Add("Origen/Destino")
        Otros.Items.Add("Concepto/Asunto")
        Otros.Items.Add("Nº Expediente")
        Otros.Items.Add("Codigo Cliente")
        Otros.Items.Add("Codigo Colegiado Oficial")
        Otros.Items.Add("Departamento")
        Otros.Items.Add("Código CSV")
        Otros.SelectedIndex = 0
    End Sub

    Private Sub btn_imprimir_Click(sender As Object, e As System.EventArgs) Handles btn_imprimir.Click
        Dim Fec As String
        Fec = TB_Fecha.Text
        ' A parseable date is normalized to dd/MM/yyyy before printing; any other text is passed
        ' to the stamp unchanged.
        If IsDate(Fec) Then
            Dim fecha As Date
            fecha = CDate(Fec)
            Fec = Format(fecha, "dd/MM/yyyy")
        End If
        listadosgenerales.NuevoSellodeRegistro(tipo_operacion, TB_Numero.Text, Fec, lblcsv.Text)
    End Sub

    Private Sub TB_NomCli_TextChanged(sender As System.Object, e As System.EventArgs) Handles TB_NomCli.TextChanged

    End Sub

    ''' <summary>
    ''' This method and G_Busqueda_CellSelected both handle CellClick, so a single click runs both.
    ''' </summary>
    Private Sub G_Busqueda_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles G_Busqueda.CellClick
        Nuevo = False
        Panel1.BackColor = Color.White
        L_Tipo.Text = "MODIFICAR"
        L_Tipo.BackColor = Color.White
        L_Tipo.ForeColor = Color.LightSteelBlue
        TB_Fecha.BackColor = Color.White
        ' rellenar is only called when the grid has rows, which avoids filling the form from an
        ' empty result.
        If G_Busqueda.Rows.Count > 0 Then
            rellenar()
        End If
        Dim UA As Color
    End Sub

    Private Sub G_Busqueda_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles G_Busqueda.CellContentClick

    End Sub

    Private Sub lblcsv_Click(sender As Object, e As System.EventArgs) Handles lblcsv.Click
        ' Clipboard.SetText throws on an empty string, so nothing is copied while lblcsv is blank.
        If lblcsv.Text <> "" Then Clipboard.SetText(lblcsv.Text)
    End Sub

    Private Sub Button1_Click(sender As Object, e As System.EventArgs) Handles Button1.Click
        Process.Start("http://soporte.example/r01-agregar-entrada/")
    End Sub

    Private Sub B_Modificar_Click(sender As Object, e As System.EventArgs) Handles B_Modificar.Click
        Dim dialog As New OpenFileDialog()
        ' Cleared before the dialog opens, so a cancelled dialog leaves no stale file to save.
        NuevoFichero_a_grabar = ""
        dialog.Filter = "Archivos de Acrobat Reader (*.pdf)|*.pdf|Todos los archivos (*.*)|*.*"
        dialog.Multiselect = False
        ' With CheckFileExists off, a typed name that does not exist is still accepted.
        dialog.CheckFileExists = False
        dialog.Title = "Selección de fichero"
        dialog.InitialDirectory = G_RutaEscaner
        dialog.ShowDialog()

        ' A cancelled dialog returns an empty FileName, so the text box and the modification flags
        ' stay unchanged.
        If dialog.FileName <> "" Then
            Dim uno As String = dialog.FileName
            NuevoFichero_a_grabar = uno
            TB_Fichero.Text = uno
            L_ModificarDocumento = True
            FicheroModificado = True
        End If
    End Sub

    ''' <summary>
    ''' Builds the next number as a prefix ("RE/" or "RS/", the server year, and "-") followed by a
    ''' five-digit zero-padded sequence. Any exception is logged and the function returns Nothing.
    ''' </summary>
    Private Function Calcular_UltimoRegistro() As String
        Dim numUltimo As Integer
        Dim SiguienteNumero As String = ""
        Try
            If tipo_operacion.Equals("Entrada") Then
                SiguienteNumero = "RE/" & G_FechaServidor_S.Year & "-"
                sql2 = "SELECT * FROM Registro_Entradas WHERE RENumeroEntrada LIKE 'RE/" & G_FechaServidor_S.Year & "-%' order by RENumeroEntrada desc"
            End If
            If tipo_operacion.Equals("Entrada Agencia") Then
                SiguienteNumero = "RE/" & G_FechaServidor_S.Year & "-"
                sql2 = "SELECT * FROM Registro_Entradas_Agencia WHERE RENumeroEntrada LIKE 'RE/" & G_FechaServidor_S.Year & "-%' order by RENumeroEntrada desc"
            End If
            If tipo_operacion.Equals("Salida") Then
                SiguienteNumero = "RS/" & G_FechaServidor_S.Year & "-"
                sql2 = "SELECT * FROM Registro_Salidas WHERE RSNumeroSalida LIKE 'RS/" & G_FechaServidor_S.Year & "-%' order by RSNumeroSalida desc"
            End If
            If tipo_operacion.Equals("Salida Agencia") Then
                SiguienteNumero = "RS/" & G_FechaServidor_S.Year & "-"
                sql2 = "SELECT * FROM Registro_Salidas_Agencia WHERE RSNumeroSalida LIKE 'RS/" & G_FechaServidor_S.Year & "-%' order by RSNumeroSalida desc"

            End If
            If tipo_operacion.Equals("Entrada Fundacion") Then
                SiguienteNumero = "RE/" & G_FechaServidor_S.Year & "-"
                sql2 = "SELECT * FROM Registro_Entradas_Fundacion WHERE RNumero LIKE 'RE/" & G_FechaServidor_S.Year & "-%' order by RNumero desc"
            End If
            If tipo_operacion.Equals("Salida Fundacion") Then
                SiguienteNumero = "RS/" & G_FechaServidor_S.Year & "-"
                sql2 = "SELECT * FROM Registro_Salidas_Fundacion WHERE RNumero LIKE 'RS/" & G_FechaServidor_S.Year & "-%' order by RNumero desc"
            End If
            ' Starts at 1 so an empty table for the year yields sequence 00001.
            numUltimo = 1
            Carga.Connection = cn
            Carga.CommandText = sql2
            reader = Carga.ExecuteReader
            ' Only the first row is read: the descending order on zero-padded text puts the
            ' highest number first.
            Do While reader.Read
                ' The prefix is 8 characters long, so Mid from position 9 takes the sequence. For
                ' example, 00041 parses to 41 and gives 42.
                numUltimo = CInt(Mid(reader.GetString(0), 9)) + 1
                Exit Do
            Loop
            reader.Close()
            ' The padding branches cover 1 to 99999. For example, 42 falls in the second range and
            ' becomes "000" & 42, which is 00042.
            If numUltimo < 10 Then SiguienteNumero = SiguienteNumero & "0000" & numUltimo
            If numUltimo >= 10 And numUltimo < 100 Then SiguienteNumero = SiguienteNumero & "000" & numUltimo
            If numUltimo >= 100 And numUltimo < 1000 Then SiguienteNumero = SiguienteNumero & "00" & numUltimo
            If numUltimo >= 1000 And numUltimo < 10000 Then SiguienteNumero = SiguienteNumero & "0" & numUltimo
            If numUltimo >= 10000 And numUltimo < 100000 Then SiguienteNumero = SiguienteNumero & numUltimo
            Return SiguienteNumero
        Catch ex As Exception
            AlmacenarERROR("Incidencia-xx", ex.Message, "Reg. Ent/Sal - Calcular ultimo numero Registro", False)
        End Try
    End Function

End Class

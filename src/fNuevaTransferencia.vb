''' <summary>
''' Edits one bank transfer in the Transferencias table, either creating a row or changing the row
''' whose key is in nTransferencia, with the payee details filled from a colegiado or client lookup.
''' CagarTransferencia fills the form from a stored row, and Load locks almost everything for an
''' existing transfer until the Editar menu reopens date, amount, concept and CheckBox2. Saving and
''' printing run the same required-field, IBAN, date and amount checks. Saving sends an INSERT or
''' UPDATE through LanzarSQL, then closes the form and refreshes ftransfe's list, while printing
''' fills one of three Word templates by bookmark. HuboCambios ties Editar, save and FormClosing
''' together so that pending edits prompt before exit.
''' </summary>
Public Class fNuevaTransferencia
    ''' <summary>
    ''' Chooses the layout in Load and whether guardartransfe inserts a new row or updates the
    ''' existing one.
    ''' </summary>
    Public Nuevo As Boolean
    ''' <summary>
    ''' Key (TClave) of the row being edited. The UPDATE, the DELETE, the header label and the
    ''' printed concept all read this field, not the argument given to CagarTransferencia.
    ''' </summary>
    Public nTransferencia As Long
    Dim Suma As Boolean
    ''' <summary>
    ''' List form refreshed with buscarTransacciones(True) after a successful save or delete. It
    ''' must be set before either, since both call it right after closing.
    ''' </summary>
    Public ftransfe As fTransferencias
    ''' <summary>
    ''' Set only by the Editar menu item and cleared only by a successful save. While it is True,
    ''' closing asks to save and the form stays open if that save does not succeed.
    ''' </summary>
    Dim HuboCambios As Boolean = False
    ''' <summary>
    ''' Cancel in the prompt closes without saving. A successful save clears HuboCambios before its
    ''' own Me.Close, so this handler runs again without prompting. A failed check or a logged
    ''' exception leaves the flag set, and the close is cancelled.
    ''' </summary>
    Private Sub fNuevaTransferencia_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If HuboCambios = True Then
            If MsgBoxResult.Ok = MsgBox("Se produjo una modificación." & vbNewLine & "¿Desea guardar cambios antes de salir?", MsgBoxStyle.OkCancel) Then
                guardartransfe()
                If HuboCambios = True Then e.Cancel = True
            End If
        End If
    End Sub


    Private Sub fNuevaTransferencia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' New transfer: the default date comes from G_FechaServidor_S, and the amount is zero.
            ' Save and print reject a zero amount, so an amount must be typed.
            If Nuevo Then
                CheckBox2.Checked = False
                TextBox8.Text = G_FechaServidor_S
                TextBox9.Text = "0,00"
            Else
                ' Existing transfer: the lookup buttons and all party, date and amount fields are
                ' locked, while the concept box and CheckBox2 stay usable. The Editar menu item
                ' reopens date and amount.
                Button5.Enabled = False
                Button4.Enabled = False
                TextBox3.Enabled = False
                TextBox7.Enabled = False
                TextBox1.Enabled = False
                TextBox5.Enabled = False
                TextBox2.Enabled = False
                TextBox6.Enabled = False
                TextBox4.Enabled = False
                TextBox8.Enabled = False
                TextBox9.Enabled = False
                tcolegiado47.Enabled = True
                CheckBox2.Visible = True
                CheckBox2.Enabled = True
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-lucia", ex.Message, "fNuevaTranferencia - fNuevaTransferencia_Load", False)
        End Try
    End Sub
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        Try
            Dim f As New fbusquedacol


            G_Temp_codColegiado = 0

            f.QuienMeLlamo = "fnuevaTransferencia"
            f.lblOcultarNuevo.Visible = True
            ' The search form receives this instance and the caller tag. ShowDialog blocks until
            ' it is closed.
            f.FNuevaTransferencia = Me
            f.ShowDialog()
            ' After the modal search, CheckBox1 is enabled and checked even if nothing was chosen.
            ' Checking it disables TextBox10 and makes the save store flag 1 with an empty TCC.
            CheckBox1.Enabled = True
            CheckBox1.Checked = True
        Catch ex As Exception
            AlmacenarERROR("Incidencia-lucia", ex.Message, "fNuevaTranferencia - Button4_Click", False)
        End Try
    End Sub
    ''' <summary>
    ''' Loads a colegiado by code into the party fields, and a code of 0 changes nothing. Both code
    ''' boxes are cleared first so that only TextBox12 ends up set, which makes the INSERT link
    ''' TCColegiado. If no row matches, both codes stay empty while the other fields keep their
    ''' earlier text and are still locked.
    ''' </summary>
    Public Sub AgregarColegiado(ByVal Colegiado As Long) 'recibo valores seleccionado del grid

        Dim Consulta As String = ""

        If Colegiado <> 0 Then

            TextBox12.Text = ""
            TextBox13.Text = ""

            Try
                Dim comando As New SqlClient.SqlCommand
                Dim tabla As New DataTable

                Consulta = "Select CColegiado, Nombre, Direccion, DNI, CColegiadoOficial,Poblacion,Provincia,CP,CCAbonos from Colegiados where CColegiado=@CColegiado"

                comando = New SqlClient.SqlCommand(Consulta, cn)
                comando.Parameters.AddWithValue("@CColegiado", CStr(Colegiado))
                tabla.Load(comando.ExecuteReader)
                For Each registro As DataRow In tabla.Rows
                    If Not IsDBNull(registro.Item("CColegiado")) Then TextBox12.Text = registro.Item("CColegiado")
                    If Not IsDBNull(registro.Item("Nombre")) Then TextBox1.Text = registro.Item("Nombre")
                    If Not IsDBNull(registro.Item("Direccion")) Then TextBox5.Text = registro.Item("Direccion")
                    If Not IsDBNull(registro.Item("DNI")) Then TextBox7.Text = registro.Item("DNI")
                    If Not IsDBNull(registro.Item("CColegiadoOficial")) Then TextBox3.Text = registro.Item("CColegiadoOficial")
                    If Not IsDBNull(registro.Item("Poblacion")) Then TextBox6.Text = registro.Item("Poblacion")
                    If Not IsDBNull(registro.Item("Provincia")) Then TextBox2.Text = registro.Item("Provincia")
                    If Not IsDBNull(registro.Item("CP")) Then TextBox4.Text = registro.Item("CP")
                    ' The colegiado's CCAbonos account lands in TextBox10. With CheckBox1 checked
                    ' it is not written to TCC, but the IBAN check still runs on it.
                    If Not IsDBNull(registro.Item("CCAbonos")) Then TextBox10.Text = registro.Item("CCAbonos")
                Next
                tabla = Nothing
                comando = Nothing

                ' Identity fields are locked so they stay as looked up. TextBox10 is governed by
                ' CheckBox1 instead.
                TextBox3.Enabled = False
                TextBox7.Enabled = False
                TextBox1.Enabled = False
                TextBox5.Enabled = False
                TextBox2.Enabled = False
                TextBox6.Enabled = False
                TextBox4.Enabled = False
            Catch ex As Exception
                AlmacenarERROR("Incidencia-lucia", ex.Message, "fNuevaTranferencia - AgregarColegiado", False)
                MsgBox("Incidencia, no se pudo agregar al colegiado")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same steps as AgregarColegiado but against Clientes, leaving only TextBox13 set so the
    ''' INSERT links TCCliente. The town comes from Localidad rather than Poblacion.
    ''' </summary>
    Public Sub AgregarCliente(ByVal Cliente As Long) 'recibo valores seleccionado del grid

        Dim Consulta As String = ""

        If Cliente <> 0 Then

            TextBox12.Text = ""
            TextBox13.Text = ""

            Try
                Dim comando As New SqlClient.SqlCommand
                Dim tabla As New DataTable


                Consulta = "Select CCliente, Nombre, Direccion, DNI, CColegiadoOficial,Localidad,Provincia,CP,CCAbonos from Clientes where CCliente=@CCliente"

                comando = New SqlClient.SqlCommand(Consulta, cn)
                comando.Parameters.AddWithValue("@CCliente", CStr(Cliente))
                tabla.Load(comando.ExecuteReader)
                For Each registro As DataRow In tabla.Rows
                    If Not IsDBNull(registro.Item("CCliente")) Then TextBox13.Text = registro.Item("CCliente")
                    If Not IsDBNull(registro.Item("Nombre")) Then TextBox1.Text = registro.Item("Nombre")
                    If Not IsDBNull(registro.Item("Direccion")) Then TextBox5.Text = registro.Item("Direccion")
                    If Not IsDBNull(registro.Item("DNI")) Then TextBox7.Text = registro.Item("DNI")
                    ' TextBox3 is required and saved as Tcodigo, so it gets the client code with a
                    ' prefix: client 57 becomes "Cliente-57".
                    If Not IsDBNull(registro.Item("CCliente")) Then TextBox3.Text = "Cliente-" & registro.Item("CCliente")
                    If Not IsDBNull(registro.Item("Localidad")) Then TextBox6.Text = registro.Item("Localidad")
                    If Not IsDBNull(registro.Item("Provincia")) Then TextBox2.Text = registro.Item("Provincia")
                    If Not IsDBNull(registro.Item("CP")) Then TextBox4.Text = registro.Item("CP")
                    If Not IsDBNull(registro.Item("CCAbonos")) Then TextBox10.Text = registro.Item("CCAbonos")
                    If Not IsDBNull(registro.Item("CCAbonos")) Then TextBox10.Text = registro.Item("CCAbonos")
                Next
                tabla = Nothing
                comando = Nothing

                TextBox3.Enabled = False
                TextBox7.Enabled = False
                TextBox1.Enabled = False
                TextBox5.Enabled = False
                TextBox2.Enabled = False
                TextBox6.Enabled = False
                TextBox4.Enabled = False
            Catch ex As Exception
                AlmacenarERROR("Incidencia-lucia", ex.Message, "fNuevaTranferencia - AgregarCliente", False)
                MsgBox("Incidencia, no se pudo agregar al colegiado")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' The client search opens modeless with Show, so CheckBox1 is checked and enabled at once,
    ''' before any client is picked. In Button4 this happens only after the dialog closes.
    ''' </summary>
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        Try
            G_Temp_codColegiado = 0


            Dim f As New fbusquedacli

            f.QuienMeLlamo = "fnuevaTransferencia"
            f.FNuevaTransferencia = Me
            f.Show()
            CheckBox1.Checked = True
            CheckBox1.Enabled = True
        Catch ex As Exception
            AlmacenarERROR("Incidencia-lucia", ex.Message, "fNuevaTranferencia - button5_Click", False)
        End Try
    End Sub


    ''' <summary>
    ''' Fills the form from the Transferencias row whose key is tclave, and any failure is only
    ''' logged. Columns that are NULL leave the matching box with its current text.
    ''' </summary>
    Public Function CagarTransferencia(ByVal tclave As Long) As Boolean
        Dim CCAbonosColegiado As String = Nothing
        Try

            Dim comando As New SqlClient.SqlCommand
            Dim Consulta As String
            Dim tabla As New DataTable
            Consulta = "select Tcodigo,TNombre,TNif,TImporte,TDireccion,TProvincia,TPoblacion,TCP,TCC,TConcepto,TFecha,TCCColegiado,TCCOLEGIADO,TCCliente,tremesado,Observaciones from transferencias where TClave=@TClave"
            comando = New SqlClient.SqlCommand(Consulta, cn)
            comando.Parameters.AddWithValue("@TClave", tclave)
            tabla.Load(comando.ExecuteReader)
            For Each registro As DataRow In tabla.Rows
                'TEXTBOX


                If Not IsDBNull(registro.Item("Tcodigo")) Then TextBox3.Text = registro.Item("Tcodigo")
                If Not IsDBNull(registro.Item("TNombre")) Then TextBox1.Text = registro.Item("TNombre")
                If Not IsDBNull(registro.Item("TNif")) Then TextBox7.Text = registro.Item("TNif")
                If Not IsDBNull(registro.Item("TImporte")) Then TextBox9.Text = registro.Item("TImporte")
                If Not IsDBNull(registro.Item("TDireccion")) Then TextBox5.Text = registro.Item("TDireccion")
                If Not IsDBNull(registro.Item("TProvincia")) Then TextBox2.Text = registro.Item("TProvincia")
                If Not IsDBNull(registro.Item("TPoblacion")) Then TextBox6.Text = registro.Item("TPoblacion")
                If Not IsDBNull(registro.Item("TCP")) Then TextBox4.Text = registro.Item("TCP")
                If Not IsDBNull(registro.Item("TCC")) Then TextBox10.Text = registro.Item("TCC")
                If Not IsDBNull(registro.Item("TConcepto")) Then tcolegiado47.Text = registro.Item("TConcepto")
                If Not IsDBNull(registro.Item("TFecha")) Then TextBox8.Text = registro.Item("TFecha")

                ' CheckBox2 shows the negation of tremesado, and guardartransfe writes 0 when it
                ' is checked and 1 when unchecked. Loading and saving without touching it
                ' therefore keeps the stored value.
                If Not IsDBNull(registro.Item("tremesado")) Then CheckBox2.Checked = Not registro.Item("tremesado")
                If Not IsDBNull(registro.Item("Observaciones")) Then tcolegiado63.Text = registro.Item("Observaciones")

                ' TCCOLEGIADO is the linked colegiado code, the column the INSERT names
                ' TCColegiado. It is distinct from the TCCColegiado flag read further down.
                If Not IsDBNull(registro.Item("TCCOLEGIADO")) Then
                    If registro.Item("TCCOLEGIADO") > 0 Then
                        TextBox12.Text = registro.Item("TCCOLEGIADO")
                        ' Fetches the linked party's current CCAbonos account, which replaces the
                        ' stored TCC below when the flag is set.
                        CCAbonosColegiado = LanzarSQL_String("select CCAbonos from colegiados where CColegiado ='" & registro.Item("TCCOLEGIADO") & "'", "cn")
                    End If
                End If

                'textBox13, es el cliente
                If Not IsDBNull(registro.Item("TCCliente")) Then
                    ' The client link is read after the colegiado one, so if both codes are
                    ' positive the client's account is the one kept.
                    If registro.Item("TCCliente") > 0 Then
                        TextBox13.Text = registro.Item("TCCliente")
                        CCAbonosColegiado = LanzarSQL_String("select CCAbonos from clientes where CCliente ='" & registro.Item("TCCliente") & "'", "cn")
                    End If
                End If
                'checkBox

                Dim Checkbox1boleano As Boolean = False

                ' A true TCCColegiado flag makes TextBox10 show the linked party's account instead
                ' of TCC; for example, flag 1 with client 57 shows client 57's CCAbonos. A NULL
                ' flag leaves CheckBox1 unchecked.
                If Not IsDBNull(registro.Item("TCCColegiado")) Then
                    If CBool(registro.Item("TCCColegiado")) Then TextBox10.Text = CCAbonosColegiado
                    Checkbox1boleano = CBool(registro.Item("TCCColegiado"))


                End If
                CheckBox1.Checked = Checkbox1boleano
                CheckBox1.Enabled = True 'esto lo hago para que cuando selecciones un cliente se te habilite para despues cagar la transferencia con el checkbox dashabilitado
                lbntransferencia.Text = "Nº Transferencia: " & Me.nTransferencia
            Next
            tabla = Nothing
            comando = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-lucia", ex.Message, "fNuevaTranferencia - CargarTransferencia", False)
        End Try
    End Function
    Private Sub tcolegiado47_TextChanged(sender As System.Object, e As System.EventArgs) Handles tcolegiado47.TextChanged
        Try
            ' Remaining characters for the concept, counted down from 140, so a 135-character
            ' concept shows 5. Only exactly 0 turns the label dark red, and longer texts show
            ' negative counts in black.
            Label3.Text = 140 - Integer.Parse(tcolegiado47.Text.Count)

            If Label3.Text = 0 Then
                Label3.ForeColor = System.Drawing.Color.DarkRed
            Else
                Label3.ForeColor = System.Drawing.Color.Black
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-lucia", ex.Message, "fNuevaTranferencia - tcolegiado47_TextChanged", False)
        End Try
    End Sub

    Private Sub btn_guardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_guardar.Click
        guardartransfe()

    End Sub
    ''' <summary>
    ''' Doubles each single quote so text can sit inside a quoted SQL literal: O'Neil becomes
    ''' O''Neil. It is applied to every text value in the INSERT and UPDATE but not to the numeric
    ''' ones.
    ''' </summary>
    Private Function TextoSQL(ByVal texto As String) As String
        Return Replace(texto, "'", "''")
    End Function
    ''' <summary>
    ''' Validates the form, then inserts when Nuevo is set and updates otherwise. Every check runs
    ''' and shows its own message, so several messages can appear in a row, and SQL is sent only if
    ''' all checks pass. A zero result shows the error label and an exception is only logged, and
    ''' both leave HuboCambios as it was.
    ''' </summary>
    Private Sub guardartransfe()

        Dim validar As Boolean = True
        Dim codigotransferencia As String = ""
        Dim queTransferencia As String = ""
        Dim CCliente As String = ""
        Dim tremesado As String = ""
        Dim Tempresa As String = ""
        Dim conta As String = ""


        Try

            If Trim(TextBox3.Text) = "" Or Trim(TextBox7.Text) = "" Or Trim(TextBox1.Text) = "" Or Trim(TextBox8.Text) = "" Or Trim(TextBox9.Text) = "" Or Trim(tcolegiado47.Text) = "" Then
                validar = False
                MsgBox("Alguno de los campos obligatorios no esta relleno")

            End If

            ' ComprobarIBAN returns "OK" in any letter case, or a message that is shown. Only a
            ' valid IBAN sets the flag and account. A checked CheckBox1 stores flag 1 with an
            ' empty TCC, since the account comes from the linked record; an unchecked one stores
            ' flag 0 with TextBox10 as TCC.
            Dim ibanOK = ComprobarIBAN(TextBox10.Text)
            If Not UCase(ibanOK) = "OK" Then
                validar = False
                MsgBox(ibanOK)
            Else
                If CheckBox1.Checked = True Then
                    queTransferencia = 1
                    'Colegiado
                Else
                    CCliente = TextBox10.Text
                    queTransferencia = 0
                    'Cliente
                End If
            End If

            ''''''''''''''''''''''''''''''''''''''''''
            Dim fechaok As String = Nothing
            If Not IsDate(TextBox8.Text) Then
                validar = False
                MsgBox("La fecha introducida no es correcta")
            Else
                fechaok = TextBox8.Text
            End If

            ''''''''''''''''''''''''''''''''''''''''''
            Dim importeok As String = Nothing
            Dim importe As Double
            ' Zero is rejected as well as non-numeric text.
            If Not IsNumeric(TextBox9.Text) OrElse TextBox9.Text = 0 Then
                validar = False
                MsgBox("El importe introducido no es valido")
            Else
                ' The amount is rounded to cents and written as a SQL number with a dot. With a
                ' comma decimal culture, "12,345" becomes 12.345, then 12.35, then "12,35", then
                ' "12.35".
                importe = CDbl(TextBox9.Text)
                importe = Math.Round(importe, 2)
                importeok = CStr(importe)
                importeok = importeok.Replace(",", ".")
            End If
            ''''''''''''''''''''''''''''''''''

            If validar = True Then

                If Not Trim(TextBox3.Text) = "" Then codigotransferencia = TextBox3.Text
                If Nuevo = True Then

                    Dim ColumnasColegiado As String = ""
                    Dim ValoresColegiado As String = ""

                    ' When a party was picked, its code column is added, and TextBox12 (colegiado)
                    ' wins over TextBox13 (client). The value carries its own trailing comma so it
                    ' lands just before the flag. With neither picked, both strings are empty and
                    ' the columns stay aligned with the values.
                    If Not Trim(TextBox12.Text) = "" Then
                        ColumnasColegiado = ",TCColegiado"
                        ValoresColegiado = TextBox12.Text & ","
                    ElseIf Not Trim(TextBox13.Text) = "" Then
                        ColumnasColegiado = ",TCCliente"
                        ValoresColegiado = TextBox13.Text & ","
                    End If

                    ' Rows created here always get Tempresa 'MANUAL'. The date is stored as typed
                    ' in TextBox8.
                    conta = LanzarSQL("Insert into Transferencias (Tcodigo,TNombre,TNif,TImporte,TDireccion,TProvincia,TPoblacion,TCP,TCC,TConcepto,TFecha" & ColumnasColegiado & ",TCCColegiado,Tempresa,Observaciones) Values ('" & TextoSQL(codigotransferencia) & "','" & TextoSQL(TextBox1.Text) & "','" & TextoSQL(TextBox7.Text) & "'," & importeok & ",'" & TextoSQL(TextBox5.Text) & "','" & TextoSQL(TextBox2.Text) & "','" & TextoSQL(TextBox6.Text) & "','" & TextoSQL(TextBox4.Text) & "','" & TextoSQL(CCliente) & "','" & TextoSQL(tcolegiado47.Text) & "','" & TextoSQL(TextBox8.Text) & "'," & ValoresColegiado & queTransferencia & ",'MANUAL','" & TextoSQL(tcolegiado63.Text) & "')", "cn")

                Else
                    ' Only tremesado, account, flag, observations, amount, concept and date are
                    ' updated. Name, NIF, address, code and party links keep their stored values,
                    ' matching the fields locked in edit mode.
                    If CheckBox2.Checked = True Then tremesado = "0" Else tremesado = "1"
                    conta = LanzarSQL("Update Transferencias set tremesado=" & tremesado & ",TCC='" & TextoSQL(CCliente) & "',TCCColegiado=" & queTransferencia & ",Observaciones='" & TextoSQL(tcolegiado63.Text) & "',timporte=" & importeok & ",tconcepto='" & TextoSQL(tcolegiado47.Text) & "',tfecha='" & TextoSQL(fechaok) & "' Where Tclave =" & Me.nTransferencia, "cn")
                End If

                ' A positive result from LanzarSQL counts as success. HuboCambios is cleared
                ' before Me.Close so that FormClosing does not prompt, and the list is refreshed
                ' after the close.
                If conta > 0 Then
                    label.Visible = True
                    HuboCambios = False
                    Me.Close()
                    ftransfe.buscarTransacciones(True)
                Else
                    label.Visible = True
                    label.Text = "Se ha producido algun error"

                End If


            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-334", ex.Message, "fNuevaTranferencia - guardarTransfe", False)
        End Try

    End Sub

    ''' <summary>
    ''' TextBox10 is editable only while CheckBox1 is unchecked. A checked box means the account
    ''' comes from the linked colegiado or client and TCC is saved empty.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            TextBox10.Enabled = False
        Else
            TextBox10.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Fills a Word receipt from the current field values without writing to the database. It
    ''' repeats the save checks, but here an IBAN failure only blocks printing. tipo, compared in
    ''' upper case, picks the template and the entity name. Word is left visible with the new
    ''' unsaved document, which this code neither saves nor closes.
    ''' </summary>
    Private Sub ImprimirWord(tipo As String)
        Dim validar As Boolean = True
        Dim NombreArchivoWord As String = ""
        Try
            If Trim(TextBox3.Text) = "" Or Trim(TextBox7.Text) = "" Or Trim(TextBox1.Text) = "" Or Trim(TextBox8.Text) = "" Or Trim(TextBox9.Text) = "" Or Trim(tcolegiado47.Text) = "" Then
                validar = False
                MsgBox("Alguno de los campos obligatorios no esta relleno")

            End If
            Dim ibanOK = ComprobarIBAN(TextBox10.Text)
            If Not UCase(ibanOK) = "OK" Then
                validar = False
                MsgBox(ibanOK)
            End If
            If Not IsDate(TextBox8.Text) Then
                validar = False
                MsgBox("La fecha introducida no es correcta")
            End If
            If Not IsNumeric(TextBox9.Text) OrElse TextBox9.Text = 0 Then
                validar = False
                MsgBox("El importe introducido no es valido")
            End If

            If validar = True Then
                Dim colegioActual As String = ""
                Select Case UCase(tipo)
                    Case "AP"
                        colegioActual = G_NombreColegio2
                        NombreArchivoWord = funcionesGenerales.CopiaPlantilla(G_PathReportsNET & "JustificanteTransferencia_Agencia.docx", "docx")
                    Case "FUND"
                        colegioActual = G_NombreColegio3
                        NombreArchivoWord = funcionesGenerales.CopiaPlantilla(G_PathReportsNET & "JustificanteTransferencia_Fundacion.docx", "docx")
                    Case "COL"
                        colegioActual = G_NombreColegio
                        NombreArchivoWord = funcionesGenerales.CopiaPlantilla(G_PathReportsNET & "JustificanteTransferencia_Colegio.docx", "docx")
                End Select


                ' Word is driven late-bound through COM. A missing Word installation, or a
                ' bookmark absent from the template, raises an exception that is logged and shown.
                Dim appWord As Object
                Dim DocWord As Object
                appWord = CreateObject("Word.Application")


                DocWord = appWord.Documents.Add(NombreArchivoWord)

                ' Each value goes to two bookmarks, the plain name and the one ending in 2, so
                ' every template must hold both copies.
                DocWord.Bookmarks.Item("nombre").Range.Text = TextBox1.Text
                DocWord.Bookmarks.Item("nombre2").Range.Text = TextBox1.Text

                DocWord.Bookmarks.Item("cif").Range.Text = TextBox7.Text
                DocWord.Bookmarks.Item("cif2").Range.Text = TextBox7.Text
                ' Address parts are joined only when present: street, postcode and town give
                ' "Street, (46001) Town", and a province appends " provincia de" and its name.
                Dim domicilio As String = ""
                If Not Trim(TextBox5.Text) = "" Then domicilio = TextBox5.Text & ", "
                If Not Trim(TextBox4.Text) = "" Then domicilio = domicilio & "(" & TextBox4.Text & ") "
                If Not Trim(TextBox6.Text) = "" Then domicilio = domicilio & TextBox6.Text
                If Not Trim(TextBox2.Text) = "" Then domicilio = domicilio & " provincia de " & TextBox2.Text
                DocWord.Bookmarks.Item("domicilio").Range.Text = domicilio
                DocWord.Bookmarks.Item("domicilio2").Range.Text = domicilio
                DocWord.Bookmarks.Item("colegio").Range.Text = colegioActual
                DocWord.Bookmarks.Item("colegio2").Range.Text = colegioActual



                Dim importe As Double
                Dim importeTexto As String = TextBox9.Text
                ' Dots become commas before Double.Parse, which follows the current culture. With
                ' a comma decimal culture, "1234.5" prints as "1234,50 €".
                importeTexto = Replace(importeTexto, ".", ",")
                importe = Double.Parse(importeTexto)
                DocWord.Bookmarks.Item("importe").Range.Text = Format(importe, "#.00") & " €"

                DocWord.Bookmarks.Item("importe2").Range.Text = Format(importe, "#.00") & " €"

                Dim labelconcepto As String = ""
                ' The concept is prefixed with the transfer number, for example "Transf. Nº 12 "
                ' followed by the typed text.
                If Not Trim(tcolegiado47.Text) = "" Then labelconcepto = "Transf. Nº " & nTransferencia & " " & tcolegiado47.Text
                DocWord.Bookmarks.Item("concepto").Range.Text = labelconcepto
                DocWord.Bookmarks.Item("concepto2").Range.Text = labelconcepto

                Dim fecha As String = ""
                Dim Recoger As New System.Globalization.CultureInfo("Es-Es") ' Creamos una instancia de Cultureinfo.                
                ' Weekday counts Sunday as 1, so subtracting 1 gives the 0-based index GetDayName
                ' expects. A Monday gives 2 - 1 = 1, which is "lunes" in es-ES.
                Dim numDiaSemana As String = Weekday(TextBox8.Text) - 1 'el -1 es porque la funcion weekday devuelve el día de la semana +1

                ' Builds " <day name>, <day> de <month name> de <year>." with Spanish names from
                ' the es-ES culture.
                If Not Trim(TextBox8.Text) = "" Then fecha = " " & Recoger.DateTimeFormat.GetDayName(numDiaSemana) & ", " & Microsoft.VisualBasic.DateAndTime.Day(TextBox8.Text) & " de " &
                                                            Recoger.DateTimeFormat.GetMonthName(Microsoft.VisualBasic.DateAndTime.Month(TextBox8.Text)) & " de " & Microsoft.VisualBasic.DateAndTime.Year(TextBox8.Text) & "."
                DocWord.Bookmarks.Item("fecha").Range.Text = fecha
                DocWord.Bookmarks.Item("fecha2").Range.Text = fecha

                ' MOSTRAR AVISO WORD
                appWord.Visible = True

            End If
        Catch ex As Exception
            ' Printing failures are both logged and shown, unlike the save, which only logs.
            AlmacenarERROR("Incidencia-333", ex.Message, "fNuevaTranferencia - ImprimirWord", False)
            MsgBox("Incidencia-333 " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Each print menu item passes one tipo code, AP, COL or FUND, to ImprimirWord.
    ''' </summary>
    Private Sub ImprimirAGENCIAToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ImprimirAGENCIAToolStripMenuItem.Click
        ImprimirWord("AP")
    End Sub

    Private Sub ImprimirCOOATIToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ImprimirCOOATIToolStripMenuItem.Click
        ImprimirWord("COL")
    End Sub

    Private Sub ImprimirFUNDACIONToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ImprimirFUNDACIONToolStripMenuItem.Click
        ImprimirWord("FUND")
    End Sub
    
    Private Sub SalirToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SalirToolStripMenuItem.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' HuboCambios is set on this click, not on an actual edit, so closing afterwards always
    ''' prompts. It reopens date, amount, concept and CheckBox2, all of which the UPDATE writes.
    ''' </summary>
    Private Sub EditarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditarToolStripMenuItem.Click
        HuboCambios = True
        TextBox8.Enabled = True
        TextBox9.Enabled = True
        tcolegiado47.Enabled = True
        CheckBox2.Visible = True
        CheckBox2.Enabled = True
    End Sub

    ''' <summary>
    ''' IntegridadNumerica decides for each key, and a True result suppresses the keystroke.
    ''' </summary>
    Private Sub TextBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox9.KeyPress
        e.Handled = IntegridadNumerica(e.KeyChar, TextBox9.Text)
    End Sub

    ''' <summary>
    ''' On leaving the box, dots become commas and the amount is rounded to two decimals, so
    ''' "10.456" becomes 10.46 under a comma decimal culture. Non-numeric text is left as typed for
    ''' the save check to reject.
    ''' </summary>
    Private Sub TextBox9_Leave(sender As Object, e As EventArgs) Handles TextBox9.Leave
        Dim importe As Double
        Dim importeTexto As String = TextBox9.Text
        importeTexto = importeTexto.Replace(".", ",")
        If Not IsNumeric(importeTexto) Then Exit Sub
        importe = CDbl(importeTexto)
        importe = Math.Round(importe, 2)
        TextBox9.Text = importe
    End Sub

    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged

    End Sub

    ''' <summary>
    ''' Deletes the row keyed by nTransferencia only after OK in the prompt. Success closes the form
    ''' and refreshes ftransfe, and a zero result shows the error label.
    ''' </summary>
    Private Sub BorrarTransferenciaActualToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BorrarTransferenciaActualToolStripMenuItem.Click
        If MsgBoxResult.Ok = MsgBox("Va a borrar la transferencia actual." & vbNewLine & "Pulse Aceptar para Borrar, o Cancelar para Salir sin Borrar", MsgBoxStyle.OkCancel) Then
            Dim conta As Long = LanzarSQL("delete from  Transferencias  Where Tclave =" & Me.nTransferencia, "cn")
            If conta > 0 Then
                Me.Close()
                ftransfe.buscarTransacciones(True)
            Else
                label.Visible = True
                label.Text = "Se ha producido algun error"
            End If

        End If

    End Sub


End Class

''' <summary>
''' Displays one society's contract row with up to five member colegiados and their percentage
''' shares, lets the user edit the shares, and writes them back. A caller first picks the connection
''' with EstablecerConexion, then calls Mostrar with a query. Mostrar builds five label/textbox rows
''' and fills them from the row's member and percentage columns. It then appends further members
''' from the membership table through AgregarMasSocios and totals the shares. The slot arrays,
''' ColegiadosNum and the stored keys are shared state that Almacenar later reads to build its
''' UPDATE, and when Mostrar finds no society row or fails, the form closes itself.
''' </summary>
Public Class Sociedad
    Private GuardarCambios As Boolean = False '---------- para guarda cambios y avisar cuando salgan de la pagina

    Dim L_cc_Clave As Long 'Oculta en el formulario de inicio
    Dim L_cColegiadoSociedad As Long 'Oculta en el formulario de inicio
    Dim L_Sociedad As String '-----------  Sociedad
    ''' <summary>
    ''' Arrays declared with bound 6 hold indices 0 to 6, but every loop uses only slots 1 to 5.
    ''' Slot i in Colegiados, ColPorcentajes and the three Matriz arrays describes the same member.
    ''' </summary>
    Dim Colegiados(6) As Long
    Dim ColPorcentajes(6) As Single
    ''' <summary>
    ''' Highest slot in use; AgregarMasSocios appends at the slot after it and stops at 5.
    ''' </summary>
    Dim ColegiadosNum As Integer = 0
    Dim MatrizColegiados(6) As Label
    ''' <summary>
    ''' Key per displayed slot, where 0 means empty; Almacenar and the duplicate check in
    ''' AgregarMasSocios both rely on that.
    ''' </summary>
    Dim MatrizClaveColegiado(6) As Long
    Dim MatrizPorcentaje(6) As TextBox

    ''' <summary>
    ''' Any value other than "cnColegio" routes every command through cn.
    ''' </summary>
    Dim conexion As String = "cn"

    Private Sub Sociedad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' With the "cnColegio" connection the save button is hidden and a different background is
        ' shown. EstablecerConexion must run before the form loads for this to apply.
        If conexion = "cnColegio" Then
            cmdGuardar.Visible = False
            Me.BackColor = Color.FromArgb(214, 214, 214)
            Me.BackgroundImage = My.Resources.panelRenuncias
        End If

        CmdSalir.Focus()
    End Sub

    Private Sub CrearControles()
        ' Rows start at y=10 and step 40 pixels, so slot 5 sits at y=170; each label spans x 5 to
        ' 505, with its percentage box at x 520.
        Dim Yactual As Long = 10
        For i As Integer = 1 To 5
            'MATRIZ DE COLEGIADOS 
            MatrizColegiados(i) = New Label
            MatrizColegiados(i).Location = New Point(5, Yactual)
            MatrizColegiados(i).Width = 500
            'MATRIZ DE Porcentaje
            MatrizPorcentaje(i) = New TextBox
            MatrizPorcentaje(i).Location = New Point(520, Yactual)
            MatrizPorcentaje(i).Width = 45
            MatrizPorcentaje(i).TextAlign = HorizontalAlignment.Right

            Panel1.Controls.Add(MatrizColegiados(i))
            Panel1.Controls.Add(MatrizPorcentaje(i))
            Yactual += 40
        Next
    End Sub

    Public Function Mostrar(ByVal vsql As String) As Boolean
        Mostrar = False
        Dim Soc As String = ""
        Dim tabla As New DataTable
        Dim cmd As SqlClient.SqlCommand
        Try
            tabla.TableName = "TABLA"
            cmd = New SqlClient.SqlCommand
            If conexion = "cnColegio" Then
                cmd.Connection = cnColegio
            Else
                cmd.Connection = cn
            End If

            cmd.CommandText = vsql
            tabla.Load(cmd.ExecuteReader())
            For Each row As DataRow In tabla.Rows
                ' Only rows whose Sociedad flag is true are shown; if none is, Mostrar stays False
                ' and the form closes below.
                If row.Item("Sociedad") Then
                    CrearControles()

                    L_cc_Clave = row.Item("cc_clave") 'Oculta en el formulario de inicio
                    L_cColegiadoSociedad = row.Item("cccolegiado") 'Oculta en el formulario de inicio
                    L_Sociedad = row.Item("Nombre") '-----------  Sociedad
                    lblSociedad.Text = row.Item("ccolegiadooficial") & " - " & L_Sociedad '--------- Sociedad
                    ' Example: conmusat true, ctipopoliza "A", IMPORTECOBERTURA 300000 and
                    ' MUSAATPLUS null give "SRC: (A) Cobertura: 300000".
                    If row.Item("conmusat") Then Soc = "SRC:"

                    If Not IsDBNull(row.Item("MUSAATPLUS")) Then Soc &= " " & row.Item("MUSAATPLUS")
                    If Not IsDBNull(row.Item("ctipopoliza")) Then Soc &= " (" & row.Item("ctipopoliza") & ")"
                    If Not IsDBNull(row.Item("IMPORTECOBERTURA")) Then Soc &= " Cobertura: " & row.Item("IMPORTECOBERTURA")
                    lblSociedadDetalles.Text = Soc

                    ' Percentages load even for slots whose member column is null; they only reach
                    ' the screen when that slot's key is non-zero.
                    If Not IsDBNull(row.Item("cPorcentaje1")) Then ColPorcentajes(1) = row.Item("cPorcentaje1")
                    If Not IsDBNull(row.Item("cPorcentaje2")) Then ColPorcentajes(2) = row.Item("cPorcentaje2")
                    If Not IsDBNull(row.Item("cPorcentaje3")) Then ColPorcentajes(3) = row.Item("cPorcentaje3")
                    If Not IsDBNull(row.Item("cPorcentaje4")) Then ColPorcentajes(4) = row.Item("cPorcentaje4")
                    If Not IsDBNull(row.Item("cPorcentaje5")) Then ColPorcentajes(5) = row.Item("cPorcentaje5")

                    ' Each non-null member column fills its own slot and nulls leave their slot
                    ' empty, so ColegiadosNum ends as the highest member column found, from 0 to 5.
                    If Not IsDBNull(row.Item("ccolegiado1")) Then
                        ColegiadosNum = 1
                        Colegiados(1) = row.Item("ccolegiado1")
                    End If
                    If Not IsDBNull(row.Item("ccolegiado2")) Then
                        ColegiadosNum = 2
                        Colegiados(2) = row.Item("ccolegiado2")
                    End If
                    If Not IsDBNull(row.Item("ccolegiado3")) Then
                        ColegiadosNum = 3
                        Colegiados(3) = row.Item("ccolegiado3")
                    End If
                    If Not IsDBNull(row.Item("ccolegiado4")) Then
                        ColegiadosNum = 4
                        Colegiados(4) = row.Item("ccolegiado4")
                    End If
                    If Not IsDBNull(row.Item("ccolegiado5")) Then
                        ColegiadosNum = 5
                        Colegiados(5) = row.Item("ccolegiado5")
                    End If

                    ' A gap, such as ccolegiado2 null with ccolegiado3 set, leaves slot 2 blank
                    ' with key 0, since Colegiados starts at 0.
                    For i As Integer = 1 To ColegiadosNum
                        If Colegiados(i) <> 0 Then
                            MatrizClaveColegiado(i) = Colegiados(i)
                            MatrizColegiados(i).Text = DevolverDato_Colegiado(Colegiados(i))
                            MatrizPorcentaje(i).Text = ColPorcentajes(i)
                        End If
                    Next
                    ' Must follow the fill loop, because AgregarMasSocios skips keys already in
                    ' MatrizClaveColegiado and appends after ColegiadosNum. With members in
                    ' columns 1 and 3, an extra member goes into slot 4.
                    AgregarMasSocios()
                    SumaTotal()
                    Mostrar = True
                End If
            Next row

        Catch ex As Exception
            Mostrar = False
            AlmacenarERROR("Incidencia-121", ex.Message(), "Sociedad Mostrar", False)
        End Try

        ' Reached both when no society row matched and after a logged exception.
        If Mostrar = False Then
            Close()
        End If
    End Function

    Private Sub SumaTotal()
        Dim tot As Single = 0
        ' A non-numeric box is reset to 0 and counted as zero. Example: 50, 30.5 and an empty box
        ' total 80.5, shown as "80.50".
        For i As Integer = 1 To 5
            If IsNumeric(MatrizPorcentaje(i).Text) Then
                tot += CSng(MatrizPorcentaje(i).Text)
            Else
                MatrizPorcentaje(i).Text = 0
            End If
        Next
        Dim formateado As String = Format(tot, "##0.00")
        txtPorcentajeTotal.Text = formateado
        ' Hides any earlier save message, since the total it referred to may have changed.
        LBLMENSAJES.Visible = False
    End Sub

    Private Sub AgregarMasSocios()
        Dim mostrar As String = ""
        Dim clave As Long
        Dim buscawe As Boolean
        ' Lists every member linked to this society in the membership table, not just the five
        ' columns of the contract row.
        Dim vsql As String = "Select ccolegiado  from colegiados,sociedadCOLEGIADOS where  ccolegiado=codcolegiado and codsociedad = " & L_cColegiadoSociedad

        'Creammos los select para motrar los colegiados actuales

        Try
            Dim tabla2 As New DataTable
            Dim cmd2 As SqlClient.SqlCommand
            tabla2.TableName = "TABLA2"
            cmd2 = New SqlClient.SqlCommand

            If conexion = "cnColegio" Then
                cmd2.Connection = cnColegio
            Else
                cmd2.Connection = cn
            End If

            cmd2.CommandText = vsql
            tabla2.Load(cmd2.ExecuteReader())
            For Each row2 As DataRow In tabla2.Rows
                clave = row2.Item("ccolegiado")
                buscawe = False
                ' Scans all five slots, including empty ones holding key 0.
                For j As Integer = 1 To 5
                    If MatrizClaveColegiado(j) = clave Then
                        buscawe = True
                    End If

                Next
                If buscawe = False Then
                    ' Members beyond the fifth slot are not shown.
                    If ColegiadosNum < 5 Then
                        ColegiadosNum += 1
                        MatrizClaveColegiado(ColegiadosNum) = clave
                        MatrizColegiados(ColegiadosNum).Text = DevolverDato_Colegiado(clave)
                        ' New members start with a 0 share in the box; their share from the
                        ' membership table appears only inside the label text.
                        MatrizPorcentaje(ColegiadosNum).Text = 0
                    End If
                End If
            Next
        Catch ex As Exception
            AlmacenarERROR("Incidencia-122", ex.Message(), "Sociedad DevolverDato_Colegiado", False)
        End Try

    End Sub

    Private Function DevolverDato_Colegiado(ByVal clave As Long) As String
        ' The result reads like "[Part.: 25 %] 1234 - Name SRC: (A) Cobertura: 300000"; if no
        ' colegiado row exists, the part after the bracket is empty.
        Dim mostrar As String = ""
        Dim mostrar1 As String = "[Part.: "
        Dim mostrar2 As String = ""
        'Buscamos el nombre del colegiado
        Dim vsql As String = "Select Nombre, ccolegiadooficial, IMPORTECOBERTURA, ctipopoliza, conmusat, musaatplus from colegiados where ccolegiado = " & clave
        Try
            Dim tabla2 As New DataTable
            Dim cmd2 As SqlClient.SqlCommand
            tabla2.TableName = "TABLA2"
            cmd2 = New SqlClient.SqlCommand
            If conexion = "cnColegio" Then
                cmd2.Connection = cnColegio
            Else
                cmd2.Connection = cn
            End If

            cmd2.CommandText = vsql
            tabla2.Load(cmd2.ExecuteReader())
            For Each row2 As DataRow In tabla2.Rows
                mostrar = row2.Item("Nombre")
                mostrar = row2.Item("ccolegiadooficial") & " - " & mostrar

                ' Same detail suffix as Mostrar builds for the society itself.
                If row2.Item("conmusat") Then mostrar &= " SRC:"
                If Not IsDBNull(row2.Item("MUSAATPLUS")) Then mostrar &= " " & row2.Item("MUSAATPLUS")
                If Not IsDBNull(row2.Item("ctipopoliza")) Then mostrar &= " (" & row2.Item("ctipopoliza") & ")"
                If Not IsDBNull(row2.Item("IMPORTECOBERTURA")) Then mostrar &= " Cobertura: " & row2.Item("IMPORTECOBERTURA")
            Next
            tabla2 = Nothing
            cmd2 = Nothing
            cmd2 = New SqlClient.SqlCommand
            tabla2 = New DataTable

            'Select al maestro de colegiados y sociedades
            vsql = "Select * from SociedadColegiados where codsociedad=" & L_cColegiadoSociedad & "  and codcolegiado= " & clave
            tabla2.TableName = "TABLA3"
            cmd2 = New SqlClient.SqlCommand
            If conexion = "cnColegio" Then
                cmd2.Connection = cnColegio
            Else
                cmd2.Connection = cn
            End If

            cmd2.CommandText = vsql
            tabla2.Load(cmd2.ExecuteReader())
            ' Defaults to "0 %" when the pair has no row or Participacion is null; with several
            ' rows, the last non-null one wins.
            mostrar2 = "0 %"
            For Each row2 As DataRow In tabla2.Rows
                If Not IsDBNull(row2.Item("Participacion")) Then mostrar2 = row2.Item("Participacion") & " %"
            Next
            mostrar1 = mostrar1 & mostrar2 & "]"
        Catch ex As Exception
            AlmacenarERROR("Incidencia-123", ex.Message(), "Sociedad DevolverDato_Colegiado", False)
        End Try

        Return mostrar1 & " " & mostrar
    End Function

    Private Sub CmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSalir.Click

        ' Totals are recomputed first, so non-numeric boxes become 0 before any save.
        SumaTotal()

        If GuardarCambios = True Then
            ' Both answers close the form; only OK saves first.
            If MsgBoxResult.Ok = MsgBox("¿Desea guardar cambios, antes de salir?", MsgBoxStyle.OkCancel) Then
                Almacenar()
                Me.Close()
            Else
                Me.Close()
            End If
        Else
            Me.Close()
        End If
    End Sub

#Region "Funciones de guardar 16/17/24"

    Private Sub cmdGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGuardar.Click
        ' SumaTotal turns non-numeric boxes into 0, so Almacenar then writes 0 for them rather
        ' than skipping them.
        SumaTotal()
        Almacenar()
    End Sub

    Private Function Almacenar() As Boolean
        Dim SQL As String = "UPDATE contratoscolegiados SET "
        Dim mostrar As String = "  Where cc_clave = " & L_cc_Clave
        Dim concatenar As String = ""
        Dim coma As String = ""

        Try
            Dim cmd As New SqlClient.SqlCommand
            ' Only slots with a numeric share and a non-zero key are written, updating their
            ' cPorcentajeN and cColegiadoN columns; other slots' columns are left as they are.
            ' Example: slot 1 key 10 "60", slot 2 empty, slot 3 key 12 "40" give
            ' "cPorcentaje1=@cPorcentaje1,cColegiado1=10,cPorcentaje3=@cPorcentaje3,cColegiado3=12".
            For i As Integer = 1 To 5
                If IsNumeric(MatrizPorcentaje(i).Text) Then
                    If MatrizClaveColegiado(i) <> 0 Then
                        concatenar &= coma & "cPorcentaje" & i & "=@cPorcentaje" & i
                        cmd.Parameters.AddWithValue("@cPorcentaje" & i, CSng(MatrizPorcentaje(i).Text))
                        ' coma becomes "," after the first percentage, so only the very first
                        ' assignment has no leading comma.
                        coma = ","
                        concatenar &= coma & "cColegiado" & i & "=" & MatrizClaveColegiado(i)
                    End If
                End If

            Next

            ' With no qualifying slot, no command runs, yet the success message below is still
            ' shown.
            If coma <> "" Then
                If conexion = "cnColegio" Then
                    cmd.Connection = cnColegio
                Else
                    cmd.Connection = cn
                End If

                cmd.CommandText = SQL & concatenar & mostrar

                cmd.ExecuteNonQuery()
            End If
            LBLMENSAJES.Text = "Guardado Correctamente"
            LBLMENSAJES.Visible = True
        Catch ex As Exception
            AlmacenarERROR("Incidencia-124", ex.Message(), "Sociedad Almacenar", False)
            LBLMENSAJES.Text = "No se guardó - Incidencia 124 al guardar"
            LBLMENSAJES.Visible = True
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Call before Mostrar and before the form loads. "cnColegio" selects that connection and hides
    ''' saving; anything else uses cn.
    ''' </summary>
    Public Sub EstablecerConexion(ByVal con As String)
        conexion = con
    End Sub
End Class

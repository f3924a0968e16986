' Records or undoes the renunciation of one contract, then passes the contract's members to
' fComunicacionesMUSAAT. Load reads the contract row into the form and sets ExisteRenun when a
' renunciation date is already stored. Guardar then takes one of two paths: if a renunciation
' exists and the date box has been emptied, it clears the renunciation; otherwise it writes one.
' Either way it logs a row in Contrato_Movimientos and updates the parent FormContrato. Both paths
' end in ComunicarMusaat, which fills the shared Ocoleg array through busquedaColegiados and
' LLenarColegiados before opening the next form. The caller must set NContrato, CodExpediente and
' FormContrato before the form loads.
Imports System.Data.SqlClient

Public Class FAnulacionContrato

    ''' <summary>
    ''' Slots are filled starting at index 1, because IO is incremented before each use. The array
    ''' grows when more than ten contributors are found.
    ''' </summary>
    Dim Ocoleg(10) As OcolegiadoHis
    ''' <summary>
    ''' Contract key used in every query and in the movement row; Load reads it, so it must be
    ''' assigned before Show.
    ''' </summary>
    Public NContrato As Long
    Public provincia As String = ""
    ''' <summary>
    ''' Used only together with provincia at load to decide whether Panel3 is shown.
    ''' </summary>
    Public Intercolegial As Boolean = False
    Public CodExpediente As String
    ''' <summary>
    ''' Parent form that receives the new state and movement, and that is refreshed on close; if it
    ''' is Nothing, the Closed handler logs the exception instead of failing.
    ''' </summary>
    Public FormContrato As fCONTRATOS
    ''' <summary>
    ''' True once a renunciation date exists, whether loaded from the row or just saved; with an
    ''' empty date box it switches Guardar to the undo path.
    ''' </summary>
    Dim ExisteRenun As Boolean = False

    Private Sub FAnulacionContrato_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cmd As New SqlCommand
        Dim dta As New DataTable
        Try
            Panel1.Location = New Point(4, 4)
            Panel1.Visible = True
            Me.Height = 238
            Me.Width = 524

            Label3.Text = "RENUNCIA DEL CONTRATO: " & CodExpediente
            ' Both dates default to the server date and are replaced below only when the row holds
            ' stored values.
            TextBox2.Text = G_FechaServidor_S
            TextBox1.Text = G_FechaServidor_S
            Dim SqlS As String = "Select * from contratos WHERE ncontrato=" & NContrato
            cmd = New SqlCommand(SqlS, cn)
            dta.Load(cmd.ExecuteReader())
            For Each dra As DataRow In dta.Rows
                ' An empty TextBox2 together with this flag is what later signals "undo the
                ' renunciation".
                If IsDBNull(dra.Item("FechaAnulado")) = False Then TextBox2.Text = dra.Item("FechaAnulado") : ExisteRenun = True
                If IsDBNull(dra.Item("CFechaExtorno")) = False Then TextBox1.Text = dra.Item("CFechaExtorno")
                If IsDBNull(dra.Item("CObraCompletada")) = False Then
                    ' Checking the box fires CB_ObraCompl_CheckedChanged, which writes "100.00"
                    ' when ExisteRenun is already set; the next statement then replaces that with
                    ' the stored percentage, if there is one.
                    If CBool(dra.Item("CObraCompletada")) Then CB_ObraCompl.Checked = True
                End If
                If IsDBNull(dra.Item("CPorcObraPorEjecutar")) = False Then TextBox3.Text = dra.Item("CPorcObraPorEjecutar")
            Next
            dta = Nothing
            cmd = Nothing
            If Intercolegial Then
                ' The comparison ignores case, so "Madrid" and "MADRID" count as the same province
                ' and Panel3 stays hidden.
                If UCase(provincia) <> UCase(G_ProvinciaColegio) Then Panel3.Visible = True
            Else
                Panel3.SendToBack()
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-148-6", ex.Message, "fContratos" & " - " & "AcreditacionCFO", False)
        End Try
    End Sub

    Private Sub FAnulacionContrato_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            ' Runs on every close, including the Me.Close inside ComunicarMusaat, so the parent
            ' reloads after each save.
            FormContrato.Actualizar()
        Catch exc As Exception
            AlmacenarERROR("Incidencia-148-7", exc.Message, "fContratos" & " - " & "AcreditacionCFO", False)
        End Try
    End Sub

    Private Sub cmdGuardar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGuardar.Click
        Guardar()
    End Sub

    Private Sub CmdSalir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the UPDATE as text from actua, the optional pieces and donde. Values typed by the
    ''' user reach the database only as parameters or through IsDate/IsNumeric checks. Each path
    ''' writes one movement row before notifying the parent form.
    ''' </summary>
    Private Sub Guardar()
        Dim CFinal As String
        Dim EstadoDigital As String = "ALTA"
        Dim estDig As Integer = 0
        Dim Fecha As String = "NULL"
        Dim FechaEx As String = "NULL"
        Dim CObraComenz As Integer = 0
        Dim PorcEjecutado As String = "000.00"
        Dim actua As String = "UPDATE CONTRATOS SET "
        Dim donde As String = " WHERE Ncontrato='" & NContrato & "'"
        Dim TipoAnulacion As Integer = 6
        Dim Tipo As String = ""
        Dim ModTipo As String = ""
        Dim ModFec As String = ""
        Dim ModFecEx As String = ""
        Dim ModObCome As String = ""
        Dim ModPorEjec As String = ""
        Try
            ' Undo path. It runs only when a renunciation exists and the user has emptied the
            ' renunciation date.
            If ExisteRenun And Trim(TextBox2.Text) = "" Then
                Dim cmd As New SqlCommand
                Dim dta As New DataTable
                Dim SqlS As String = "Select * from contratos WHERE ncontrato=" & NContrato
                cmd = New SqlCommand(SqlS, cn)
                dta.Load(cmd.ExecuteReader())
                For Each dra As DataRow In dta.Rows
                    ' Restores the digital state from the visa flags. It stays ALTA/0 unless Visar
                    ' is true. CCTP gives VISADO/5, and CCHKREDAP, checked second, overrides it
                    ' with REGISTRADO/2 when both are set.
                    If IsDBNull(dra.Item("Visar")) = False Then
                        If CBool(dra.Item("Visar")) Then
                            If Not IsDBNull(dra.Item("CCTP")) AndAlso CBool(dra.Item("CCTP")) Then EstadoDigital = "VISADO" : estDig = 5
                            If Not IsDBNull(dra.Item("CCHKREDAP")) AndAlso CBool(dra.Item("CCHKREDAP")) Then EstadoDigital = "REGISTRADO" : estDig = 2
                        End If
                    End If
                Next
                dta = Nothing
                cmd = Nothing
                Tipo = "TipoModificacion=1 - FECHA=" & G_FechaServidor_S
                ' Reverses everything the renunciation wrote: both dates become NULL, work
                ' completed becomes 0, pending work becomes 100, and the type goes back to 1.
                CFinal = actua & "TipoModificacion=1,FechaAnulado=NULL,CFechaExtorno=NULL,CObraCompletada=0,CPorcObraPorEjecutar=100,cEstadoDigital=" & estDig & donde

                Dim Cm As New SqlCommand
                Cm.Connection = cn
                Cm.CommandText = CFinal
                Cm.ExecuteNonQuery()

                Dim SQLm As String = "insert into Contrato_Movimientos (mov_ncontrato,mov_denominacion,mov_descripcion) VALUES (" & NContrato
                Dim Final As String = ",'S.R.C.','" & Tipo & "')"
                ' The parent form is updated only when the movement insert reports at least one
                ' affected row.
                If LanzarSQL(SQLm & Final, "cn") < 1 Then
                    AlmacenarERROR("Incidencia-154-2", " No se grabó el estado: " & SQLm & Final, "fContratos" & " - " & "c_musaat", False)
                Else
                    FormContrato.Agregar_Movimiento_Contrato("DESANULADO", False, "Exp: " & CodExpediente & " Fecha: " & G_FechaServidor_S)
                    FormContrato.cmbcEstadoDigital.Text = EstadoDigital
                    FormContrato.L_CambioEstado = EstadoDigital
                    ComunicarMusaat()
                End If
            Else
                ' Renunciation path. An invalid date shows a message and writes nothing.
                If IsDate(TextBox2.Text) Then
                    Tipo = Tipo & "TipoModificacion=" & TipoAnulacion
                    ModTipo = "TipoModificacion=" & TipoAnulacion
                    ' The date is sent as the @FechaAnulado parameter, converted by CDate, rather
                    ' than pasted as text.
                    Fecha = "@FechaAnulado"
                    Tipo = Tipo & " - FechaAnulado=" & TextBox2.Text
                    ModFec = ",FechaAnulado=" & Fecha
                    ' Without a valid return date, FechaEx stays "NULL", and CFechaExtorno is
                    ' written as the SQL literal NULL.
                    If IsDate(TextBox1.Text) Then
                        FechaEx = "@FechaExtorno"
                        Tipo = Tipo & " - FechaExtorno=" & TextBox1.Text
                    End If
                    ModFecEx = ",CFechaExtorno=" & FechaEx
                    If CB_ObraCompl.Checked Then
                        CObraComenz = 1
                        Tipo = Tipo & " - ObraComenzada=Si"
                        If Trim(TextBox3.Text) <> "" Then
                            If IsNumeric(TextBox3.Text) Then
                                PorcEjecutado = Replace(TextBox3.Text, ".", ",")
                                Tipo = Tipo & " - Ejecutado =" & PorcEjecutado & " % "
                            End If
                        End If
                    End If
                    ModObCome = ",CObraCompletada=" & CObraComenz
                    ModPorEjec = ",CPorcObraPorEjecutar=" & Replace(PorcEjecutado, ",", ".")
                    CFinal = actua & ModTipo & ModFec & ModFecEx & ModObCome & ModPorEjec & donde

                    If Tipo <> "" Then
                        Dim Cm As New SqlCommand
                        Cm.Connection = cn
                        Cm.CommandText = CFinal
                        Cm.Parameters.AddWithValue("@FechaAnulado", CDate(TextBox2.Text))
                        ' The @FechaExtorno parameter is added only when the text contains that
                        ' placeholder, which keeps the parameter set and the SQL text in step.
                        If FechaEx <> "NULL" Then Cm.Parameters.AddWithValue("@FechaExtorno", CDate(TextBox1.Text))
                        Cm.ExecuteNonQuery()

                        Dim SQLm As String = "insert into Contrato_Movimientos (mov_ncontrato,mov_denominacion,mov_descripcion) VALUES (" & NContrato
                        Dim Final As String = ",'S.R.C.',@Descripcion)"
                        Dim CmMov As New SqlCommand(SQLm & Final, cn)
                        CmMov.Parameters.AddWithValue("@Descripcion", Tipo)
                        If CmMov.ExecuteNonQuery() < 1 Then
                            AlmacenarERROR("Incidencia-154-2", " No se grabó el estado: " & SQLm & Final, "fContratos" & " - " & "c_musaat", False)
                        Else
                            FormContrato.Agregar_Movimiento_Contrato("RENUNCIADO", False, "Exp: " & CodExpediente & " Fecha: " & TextBox2.Text)
                            FormContrato.cmbcEstadoDigital.Text = "RENUNCIADO"
                            FormContrato.L_CambioEstado = "RENUNCIADO"
                            FormContrato.Actualizar()
                            ' Set after a successful save so that ComunicarMusaat, and any later
                            ' save in this form, see the renunciation as existing.
                            ExisteRenun = True
                            ComunicarMusaat()
                        End If
                    End If
                Else
                    MsgBox("Porfavor introduzca una fecha valida")
                End If
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-154", ex.Message & " -- " & CFinal, "fContratos" & " - " & "c_musaat", False)
        End Try
    End Sub

    Private Sub CB_ObraCompl_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_ObraCompl.CheckedChanged
        If CB_ObraCompl.Checked Then
            Panel2.Enabled = True
            Panel2.Visible = True
            ' For an existing renunciation, checking the box suggests 100% as the default;
            ' unchecking it clears the value, so Guardar falls back to "000.00".
            If ExisteRenun Then TextBox3.Text = "100.00"
        Else
            Panel2.Enabled = False
            Panel2.Visible = False
            TextBox3.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Opens the communication form only when at least one member collected in Ocoleg has AGREGAR
    ''' set. This form is closed before the new one is shown, which triggers the parent refresh in
    ''' the Closed handler.
    ''' </summary>
    Private Sub ComunicarMusaat()
        Dim existeColegnocumpledigito As Boolean = False
        Try
            Me.busquedaColegiados()

            For Each itemColegNoCumpleDigito As OcolegiadoHis In Ocoleg
                If itemColegNoCumpleDigito.AGREGAR = True Then
                    existeColegnocumpledigito = True
                End If
            Next

            If existeColegnocumpledigito = True Then
                Dim frm As New fComunicacionesMUSAAT
                frm.nContrato = NContrato
                frm.L_codExpediente = CodExpediente
                ' When undoing, fComunicacionesMUSAAT receives only the contract and file number;
                ' the member list is passed only for a renunciation.
                If ExisteRenun And Trim(TextBox2.Text) = "" Then
                Else
                    frm.agregarAnulaciones(Ocoleg)
                End If
                Me.Close()
                frm.Show()
            Else
                MsgBox("No se puede visualizar la linea introducida, Revise el expediente.")
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-281", ex.Message, "LlenarGrid", False)
        End Try
    End Sub
    ''' <summary>
    ''' For each member row of the contract, reads the member's record. A company (Sociedad) is
    ''' expanded into its up to five cColegiadoN sub-members, each weighted by its matching
    ''' CPORCENTAJEn. An individual member takes one slot, weighted by the contract row's
    ''' Porcentage. Exceptions are logged and rethrown to ComunicarMusaat.
    ''' </summary>
    Private Sub busquedaColegiados()
        Dim cmd As New SqlCommand
        Dim cmd2 As New SqlCommand
        Dim cmd3 As New SqlCommand
        Dim dta As New DataTable
        Dim dta2 As New DataTable
        Dim dta3 As New DataTable
        ' Reset to True for each member and never cleared, so every non-company member gets a
        ' slot.
        Dim ColegAgregar As Boolean = True
        Dim contadorCero As Integer = 0
        Dim contadorPorcentaje As Double = 0.0
        Dim SqlS As String
        ' Local slot counter that restarts at 0 on each call, so every call writes Ocoleg from
        ' index 1.
        Dim IO As Integer = 0
        Try
            SqlS = "SELECT * FROM contratoscolegiados where cncontrato= " & NContrato
            cmd = New SqlCommand(SqlS, cn)
            dta.Load(cmd.ExecuteReader())
            For Each DraC As DataRow In dta.Rows
                cmd2 = New SqlCommand
                dta2 = New DataTable
                SqlS = "SELECT * FROM COLEGIADOS WHERE Ccolegiado = " & DraC("CCColegiado")
                cmd2 = New SqlCommand(SqlS, cn)
                dta2.Load(cmd2.ExecuteReader())
                For Each Dra As DataRow In dta2.Rows
                    ColegAgregar = True
                    If CBool(Dra.Item("Sociedad")) Then
                        contadorCero = 0
                        cmd3 = New SqlCommand
                        dta3 = New DataTable
                        SqlS = "SELECT * FROM contratoscolegiados where cncontrato= " & NContrato & " and cccolegiado = " & Dra.Item("CColegiado")
                        cmd3 = New SqlCommand(SqlS, cn)
                        dta3.Load(cmd3.ExecuteReader())
                        For Each Dra3 As DataRow In dta3.Rows
                            ' Sub-member columns are numbered 1 to 5, so each company row is
                            ' checked against five positions.
                            For I2 As Integer = 1 To 5
                                If Not IsDBNull(Dra3.Item("cColegiado" & I2)) Then
                                    If Dra3.Item("cColegiado" & I2) <> 0 Then
                                        IO = IO + 1
                                        ' ReDim Preserve grows the array one slot at a time and
                                        ' keeps the entries already filled.
                                        If IO > UBound(Ocoleg) Then ReDim Preserve Ocoleg(IO)
                                        LLenarColegiados(Dra3.Item("cColegiado" & I2), Ocoleg, IO, NContrato)
                                        If Not IsDBNull(Dra3.Item("CPORCENTAJE" & I2)) Then
                                            ' A null or non-positive share clears AGREGAR,
                                            ' overriding whatever LLenarColegiados decided, so
                                            ' that member is not communicated.
                                            If Dra3.Item("CPORCENTAJE" & I2) > 0 Then
                                            Else
                                                Ocoleg(IO).AGREGAR = False
                                            End If
                                        Else
                                            Ocoleg(IO).AGREGAR = False
                                        End If
                                    Else
                                        contadorCero = contadorCero + 1
                                    End If
                                Else
                                    contadorCero = contadorCero + 1
                                End If
                            Next
                        Next
                        dta3 = Nothing
                        cmd3 = Nothing
                        ' Empty or zero sub-member positions are counted per company; five or
                        ' more, for example a company row with all five positions at 0, raise the
                        ' warning.
                        If contadorCero >= 5 Then
                            MsgBox("El contrato " & NContrato & ", no tiene asignados COLEGIADOS, O sociedades con % ERRONEO")
                        End If
                    Else
                        If ColegAgregar Then
                            IO = IO + 1
                            If IO > UBound(Ocoleg) Then ReDim Preserve Ocoleg(IO)
                            LLenarColegiados(Dra.Item("Ccolegiado"), Ocoleg, IO, NContrato)
                            If Not IsDBNull(DraC.Item("Porcentage")) Then
                                If DraC.Item("Porcentage") > 0 Then
                                Else
                                    Ocoleg(IO).AGREGAR = False
                                End If
                                ' A stored share of 33.5 becomes "33.50"; a null share is treated
                                ' as the whole contract, "100.00".
                                Ocoleg(IO).porcenT = Format(Double.Parse(DraC.Item("Porcentage")), "0.00")
                            Else
                                Ocoleg(IO).porcenT = "100.00"
                            End If
                        End If
                    End If
                Next
                dta2 = Nothing
                cmd2 = Nothing
            Next
            dta = Nothing
            cmd = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-281", ex.Message, "LlenarGrid", False)
            Throw
        End Try
    End Sub

    Private Sub LLenarColegiados(ByVal codigoColegiado As Integer, ByVal Ocoleg() As OcolegiadoHis, ByVal I As Integer, ByVal codContrato As Long)
        Dim cmd As New SqlCommand
        Dim dta As New DataTable
        Dim ColegAgregar As Boolean = True
        Try
            If codigoColegiado = 0 Then
                Dim SqlS As String = "Select ccolegiado from colegiados, contratoscolegiados where cccolegiado=ccolegiado And cncontrato = " & codContrato
                cmd = New SqlCommand(SqlS, cn)
                dta.Load(cmd.ExecuteReader())
                For Each DraC As DataRow In dta.Rows
                    codigoColegiado = DraC.Item("ccolegiado")
                Next
                dta = Nothing
                cmd = Nothing
            End If
            If codigoColegiado <> 0 Then
                cmd = New SqlCommand
                dta = New DataTable
                Dim SqlS As String = "Select * FROM COLEGIADOS WHERE Ccolegiado = " & codigoColegiado
                cmd = New SqlCommand(SqlS, cn)
                dta.Load(cmd.ExecuteReader())
                For Each Dra As DataRow In dta.Rows
                    ' AGREGAR starts false and becomes true only when conmusat is true and
                    ' musaatplus, upper-cased, is MUSAAT, BÁSICA, BASICA or PLUS.
                    Ocoleg(I).AGREGAR = False
                    If CBool(Dra.Item("conmusat")) Then
                        If Not IsDBNull(Dra("musaatplus")) Then
                            Dim Veri As String = UCase(Dra("musaatplus"))
                            If Veri = "MUSAAT" Or Veri = "BÁSICA" Or Veri = "PLUS" Or Veri = "BASICA" Then Ocoleg(I).AGREGAR = True
                            ' Name and codes are filled whenever musaatplus is not null, even if
                            ' the plan is not one of those listed; commas are removed from the
                            ' name.
                            Ocoleg(I).NOM_APEL = Replace(Dra.Item("Nombre"), ",", "")
                            Ocoleg(I).CCOLEGIADOOFICIAL = Dra.Item("CColegiadoOficial")
                            Ocoleg(I).CCOLEGIADO = Dra.Item("CColegiado")
                        Else
                            Ocoleg(I).AGREGAR = False
                        End If
                    Else
                        Ocoleg(I).AGREGAR = False
                    End If
                Next
                dta = Nothing
                cmd = Nothing
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-282", ex.Message, "LlenarGrid", False)
        End Try
    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdImprimir.Click
        ' Opens the help page in the default browser through the shell.
        Process.Start("http://ayuda.example/c02-02-08-04-otros/")
    End Sub
End Class

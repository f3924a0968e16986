''' <summary>
''' Edits one member's row in COLEGIADOS_DORTENO, keyed by the internal member number. Load fills
''' the fixed option lists and the province list. Cargardatos must run before saving: it sets the
''' internal and numeric official codes that Almacenar later uses, and copies any stored row into
''' the controls. The save button calls Almacenar, which validates the inputs. It then inserts or
''' updates the row through a data adapter and pushes the dates into FormOrigenColegiado, marking
''' that form as modified.
''' </summary>
Public Class Colg_Dorteno

    ''' <summary>
    ''' Set to False once a row has been loaded or saved; nothing shown here reads it back.
    ''' </summary>
    Dim L_Registro_DORTENO_EsNUEVO As Boolean = True

    ''' <summary>
    ''' Internal member key used in the WHERE clause of both the load and save queries; it stays 0
    ''' until Cargardatos has run.
    ''' </summary>
    Dim L_ccolegiado As Long

    ''' <summary>
    ''' Numeric official code written to the ccolegiadooficial column on every save.
    ''' </summary>
    Dim L_ccolegiadoOficial As Long

    ''' <summary>
    ''' Defaults to a fresh instance, so the dates pushed on save reach the caller's form only if
    ''' the caller assigns its own instance here.
    ''' </summary>
    Public FormOrigenColegiado As New fcolegiados


    Private Sub Colg_Dorteno_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Try

            ' Section codes are stored verbatim in ZUR_TRAM.
            cmbTramo.Items.Add("A")
            cmbTramo.Items.Add("B")
            cmbTramo.Items.Add("B1")
            cmbTramo.Items.Add("B2")
            cmbTramo.Items.Add("C")
            cmbTramo.Items.Add("C1")
            cmbTramo.Items.Add("C2")
            cmbTramo.Items.Add("D")
            cmbTramo.Items.Add("E")
            cmbTramo.Items.Add("F")

            ' Each entry starts with its code letter, because Almacenar keeps only the first
            ' character, e.g. "S - Alta" is stored as "S".
            cmbZUR_ALTA.Items.Add("S - Alta")
            cmbZUR_ALTA.Items.Add("N - Baja")

            cmbZUR_MOROS.Items.Add("S - SÍ")
            cmbZUR_MOROS.Items.Add("N - NO")

            ' The blank first entry lets the coverage be left empty; the chosen text is stored
            ' as-is in ZUR_COB.
            cmbImporteCobertura.Items.Add("")
            cmbImporteCobertura.Items.Add("0")
            cmbImporteCobertura.Items.Add("120000")
            cmbImporteCobertura.Items.Add("150000")
            cmbImporteCobertura.Items.Add("250000")
            cmbImporteCobertura.Items.Add("300000")
            cmbImporteCobertura.Items.Add("2500000")

            cmbImporteCobertura.RightToLeft = RightToLeft.Yes

            ' Entries read as a code, three spaces, then the province; on save only the first two
            ' characters are kept as COLE_COL.
            RellenarCombo("Select codigo + '   ' + provincia from MINORACIONES WHERE CODIGO<>'' order by provincia", cmbColegioResidencia, "cn")

        Catch ex As Exception
            ' Any failure here shows a generic message and leaves the lists as far as they were
            ' filled.
            MsgBox("Incidencia")
        End Try


    End Sub

    ''' <summary>
    ''' Returns False only when no numeric official code can be obtained; a failed read of the row
    ''' still returns True.
    ''' </summary>
    Public Function Cargardatos(ByVal cColegiado As Long, ByVal ccolegiadooficial As String) As Boolean

        L_ccolegiado = cColegiado

        If IsNumeric(ccolegiadooficial) Then

            L_ccolegiadoOficial = CLng(ccolegiadooficial)

        Else

            ' Suggests seven characters starting at the third one, e.g. "AB1234567" gives
            ' "1234567", and lets the user edit it; cancelling the prompt returns an empty string,
            ' which fails the numeric check below.
            Dim COD As String = Mid(ccolegiadooficial, 3, 7)
            COD = InputBox("Código Numérico del Colegiado para su ficha Dorteno", "Colegiado", COD)

            If IsNumeric(COD) Then

                L_ccolegiadoOficial = CLng(COD)

            Else

                MsgBox("El código debe ser numérico para Dorteno, vuelva a intentarlo", vbExclamation)

                Return False

            End If


        End If

        Dim cmm3 As New SqlClient.SqlCommand
        Dim tabla3 As New DataTable
        Dim Sql4 As String = ""

        Try

            ' The row is looked up by the internal key, not by the official code.
            Sql4 = "Select * from COLEGIADOS_DORTENO WHERE CCOLEGIADO=" & cColegiado

            Dim yaexisteREG4 As Boolean = False

            cmm3 = New SqlClient.SqlCommand(Sql4, cn)

            tabla3.TableName = "Tabla"

            tabla3.Load(cmm3.ExecuteReader())

            ' With no row the controls keep their defaults; with several rows, later rows
            ' overwrite earlier values.
            For Each Registro3 As DataRow In tabla3.Rows

                ' Text columns are copied only when neither DBNull nor empty, so existing control
                ' values are not blanked.
                If Not IsDBNull(Registro3("ZUR_ALTA")) Then

                    If Registro3("ZUR_ALTA") <> "" Then

                        cmbZUR_ALTA.Text = Registro3("ZUR_ALTA")

                    End If

                End If

                If Not IsDBNull(Registro3("ZUR_MOROS")) Then

                    If Registro3("ZUR_MOROS") <> "" Then

                        cmbZUR_MOROS.Text = Registro3("ZUR_MOROS")

                    End If

                End If

                ' Date columns are guarded against DBNull only.
                If Not IsDBNull(Registro3("ZUR_DATA_ALTA")) Then


                    ZUR_DATA_ALTA.Text = Registro3("ZUR_DATA_ALTA")


                End If

                If Not IsDBNull(Registro3("ZUR_CER")) Then

                    If Registro3("ZUR_CER") <> "" Then

                        txtZur_Cer.Text = Registro3("ZUR_CER")

                    End If

                End If

                If Not IsDBNull(Registro3("ZUR_POL")) Then

                    If Registro3("ZUR_POL") <> "" Then

                        txtZUR_POL.Text = Registro3("ZUR_POL")

                    End If

                End If

                If Not IsDBNull(Registro3("ZUR_cob")) Then

                    If Registro3("ZUR_cob") <> "" Then

                        cmbImporteCobertura.Text = Registro3("ZUR_cob")

                    End If

                End If

                If Not IsDBNull(Registro3("ZUR_NUM_SIN")) Then

                    ' The claim count is copied only when it is numeric.
                    If IsNumeric(Registro3("ZUR_NUM_SIN")) Then

                        txtZUR_Num_Sin.Text = Registro3("ZUR_NUM_SIN")

                    End If

                End If

                If Not IsDBNull(Registro3("COLE_COL")) Then

                    If Registro3("COLE_COL") <> "" Then

                        cmbColegioResidencia.Text = Registro3("COLE_COL")

                    End If

                End If

                If Not IsDBNull(Registro3("ZUR_TRAM")) Then

                    If Registro3("ZUR_TRAM") <> "" Then

                        cmbTramo.Text = Registro3("ZUR_TRAM")

                    End If

                End If

                If Not IsDBNull(Registro3("ZUR_DATA_BAJA")) Then


                    ZUR_DATA_BAJA.Text = Registro3("ZUR_DATA_BAJA")


                End If

                If Not IsDBNull(Registro3("ZUR_MOTI_BAJA")) Then

                    If Registro3("ZUR_MOTI_BAJA") <> "" Then

                        ZUR_MOTIVO_BAJA.Text = Registro3("ZUR_MOTI_BAJA")

                    End If

                End If

                L_Registro_DORTENO_EsNUEVO = False

            Next

        Catch ex As Exception

            ' The error is shown and logged, yet the function still returns True.
            MsgBox("No se mostró el registro, " & Err.Description, MsgBoxStyle.Exclamation)

            AlmacenarERROR("Incidencia-99", Err.Description, "AB_Dorteno", False)

        End Try

        Return True

    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Me.Close()

    End Sub

    Private Sub btn_guardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_guardar.Click

        Almacenar()

    End Sub

    ''' <summary>
    ''' Every failing check clears bien, but each one overwrites the label, so only the last message
    ''' is shown.
    ''' </summary>
    Private Sub Almacenar()

        Dim da As New SqlClient.SqlDataAdapter
        Dim ds As New DataSet
        Dim Sql As String = ""
        Dim r As DataRow

        Dim bien As Boolean = True

        Me.Cursor = Cursors.WaitCursor

        label.Visible = False

        If cmbZUR_ALTA.Text = "" Then

            bien = False

            label.Text = "Falta: Estado de Alta"
            label.Visible = True

        End If

        If txtZUR_Num_Sin.Text = "" Then

            bien = False

            label.Text = "Número de siniestro debe ser un campo numérico"
            label.Visible = True

            ' An empty claim count becomes "0", so it passes the next check and the following save
            ' goes through with 0.
            txtZUR_Num_Sin.Text = "0"

        End If

        If Not IsNumeric(txtZUR_Num_Sin.Text) Then

            bien = False

            label.Text = "Número de siniestro debe ser un campo numérico"
            label.Visible = True

            txtZUR_Num_Sin.Text = "0"

        End If


        If ZUR_DATA_ALTA.Text = "" Then

            bien = False

            label.Text = "Fecha de Alta debe ser un campo fecha correcto"
            label.Visible = True
            ZUR_DATA_ALTA.Text = ""

        End If

        ' IsDate("") is False, so an empty start date trips both this check and the one above.
        If Not IsDate(ZUR_DATA_ALTA.Text) Then

            bien = False

            label.Text = "Fecha de Alta debe ser un campo fecha correcto"
            label.Visible = True
            ZUR_DATA_ALTA.Text = ""

        End If

        ' The end date is optional and is validated only when filled in.
        If ZUR_DATA_BAJA.Text <> "" Then

            If Not IsDate(ZUR_DATA_BAJA.Text) Then

                bien = False

                label.Text = "Fecha de Baja debe ser un campo fecha correcto"
                label.Visible = True
                ZUR_DATA_BAJA.Text = ""

            End If

        End If

        If bien Then

            Try

                Sql = "SELECT * FROM COLEGIADOS_DORTENO where ccolegiado=" & L_ccolegiado

                da = New SqlClient.SqlDataAdapter(Sql, cn)

                da.Fill(ds, "TABLA")
                ' The command builder derives the INSERT and UPDATE commands from the SELECT;
                ' generating the UPDATE needs a key column in that result.
                Dim cb As New SqlClient.SqlCommandBuilder(da)
                da.InsertCommand = cb.GetInsertCommand
                da.UpdateCommand = cb.GetUpdateCommand

                ' An existing row is edited in place; otherwise a new row keyed by L_ccolegiado is
                ' added.
                If ds.Tables("TABLA").Rows.Count > 0 Then

                    r = ds.Tables("TABLA").Rows(0)

                Else

                    r = ds.Tables("TABLA").Rows.Add()
                    r("ccolegiado") = L_ccolegiado

                End If

                r("ccolegiadooficial") = L_ccolegiadoOficial
                r("ZUR_ALTA") = Microsoft.VisualBasic.Left(cmbZUR_ALTA.Text, 1)

                If IsDate(ZUR_DATA_ALTA.Text) Then

                    r("ZUR_DATA_ALTA") = ZUR_DATA_ALTA.Text

                    ' Copies the start date into the caller's form and flags it as modified.
                    FormOrigenColegiado.txtfechabajasrc.Text = ZUR_DATA_ALTA.Text
                    FormOrigenColegiado.Modificacion = True

                Else

                    MsgBox("La fecha de Alta asignada no es válida", vbExclamation)

                End If


                r("ZUR_MOROS") = Microsoft.VisualBasic.Left(cmbZUR_MOROS.Text, 1)
                r("ZUR_CER") = txtZur_Cer.Text
                r("ZUR_POL") = txtZUR_POL.Text
                r("ZUR_COB") = cmbImporteCobertura.Text
                r("ZUR_NUM_SIN") = 0
                r("ZUR_NUM_SIN") = txtZUR_Num_Sin.Text
                ' Keeps the two-character code taken from the combo entry.
                r("COLE_COL") = Microsoft.VisualBasic.Left(cmbColegioResidencia.Text, 2)
                r("ZUR_TRAM") = cmbTramo.Text
                r("ZUR_DATA_ALTA") = ZUR_DATA_ALTA.Text

                ' An empty end date is stored as DBNull rather than as an empty string.
                If ZUR_DATA_BAJA.Text <> "" Then

                    r("ZUR_DATA_BAJA") = ZUR_DATA_BAJA.Text

                    If IsDate(ZUR_DATA_BAJA.Text) Then

                        FormOrigenColegiado.txtfechaefectosrc.Text = ZUR_DATA_BAJA.Text
                        FormOrigenColegiado.Modificacion = True

                    Else

                        MsgBox("La fecha de Baja asignada no es válida", vbExclamation)

                    End If



                Else

                    r("ZUR_DATA_BAJA") = System.DBNull.Value

                End If

                r("ZUR_MOTI_BAJA") = ZUR_MOTIVO_BAJA.Text

                ' Runs the INSERT or the UPDATE depending on whether the row was added or
                ' modified.
                da.Update(ds, "TABLA")

                L_Registro_DORTENO_EsNUEVO = False

                label.Text = "Guardado Correctamente"
                label.Visible = True

            Catch ex As Exception

                ' On failure the inputs stay on screen, so the user can retry, and the error is
                ' logged.
                label.Text = "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!"
                label.Visible = True

                AlmacenarERROR("Incidencia-100", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ex.Message, "fclientes.Almacenar", False)

            End Try

        End If

        ' The cursor is restored on every path, including when validation fails.
        Me.Cursor = Cursors.Default

    End Sub

End Class

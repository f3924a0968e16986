' Loads and watches the form for one colegiado record. On load it fills lookup combos from
' distinct database values, finds the photo and signature, and shows, hides or relabels controls
' and menu items for the province in G_ProvinciaColegio. Key, combo, checkbox and radio handlers
' share the Modificacion flag with btn_guardar: every edit sets the flag and enables saving, and
' Load clears the flag once setup is done. Leaving a text box fixes its case, formats amounts,
' checks account numbers and shows any problem in the shared label, and closing with the flag set
' asks whether to save through Almacenar.
#Region "Imports"

Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Data.SqlClient
Imports System.Drawing
#End Region
Partial Public Class fcolegiados
    Inherits System.Windows.Forms.Form

#Region "Cerrar"

    ''' <summary>
    ''' Only Modificacion decides whether to ask. OK calls Almacenar, and a False result sets
    ''' e.Cancel so the form stays open on the unsaved record. Cancel skips saving and lets the form
    ''' close, so the edits are lost.
    ''' </summary>
    Private Sub fcolegiados_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Modificacion Then

            If vbOK = MsgBox("Se produjo una modificación en la ficha actual" & vbCrLf & "¿Desea guardar cambios antes de salir?", MsgBoxStyle.OkCancel) Then

                If Not Almacenar() Then
                    e.Cancel = True
                End If

            End If


        End If
    End Sub

#End Region

#Region "Cargar"


    ''' <summary>
    ''' The order of steps matters: combos and tooltips are set up first, the dirty flag is cleared
    ''' after them, and the province rules run last so they can hide or rename what the earlier
    ''' steps set.
    ''' </summary>
    Private Sub fcolegiados_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load


        ' cursor en modo espera'
        Me.Cursor = Cursors.WaitCursor

        'da estilo
        SetStyle(ControlStyles.UserPaint Or ControlStyles.DoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
        Me.Width = 1178
        Me.Height = 763

        ''_____________________________________________________________________________________________________
        ''Llenar Combos con valores existentes en la BBDD para poder hacer consultas rapidas con TODOS los datos
        funcionesGenerales.RellenarCombo("Select Provincia from PUEBLOS group by Provincia order by provincia", CboProvincia_Principal, "cn")
        ' Each query selects a single column and groups by it, so each combo lists every distinct
        ' stored value once, sorted. The primas list reads G_MUSAAT, not colegiados.
        funcionesGenerales.RellenarCombo("Select Acreditado from colegiados group by Acreditado ORDER BY ACREDITADO", cboAcreditado, "cn")
        funcionesGenerales.RellenarCombo("Select cEjerciente from colegiados group by cEjerciente ORDER BY CEJERCIENTE", cmbEjerciente, "cn")
        funcionesGenerales.RellenarCombo("Select grupo from colegiados group by grupo ORDER BY GRUPO", cmbGrupo, "cn")
        funcionesGenerales.RellenarCombo("Select musaatPlus from colegiados group by musaatPlus ORDER BY musaatPlus", cmbMUSAATPLUS, "cn")
        funcionesGenerales.RellenarCombo("Select primas from G_MUSAAT group by PRIMAS ORDER BY PRIMAS", cboPrimaComplementaria, "cn")
        funcionesGenerales.RellenarCombo("Select complementoG1 from colegiados group by complementoG1 ORDER BY complementoG1", complementoG1, "cn")
        funcionesGenerales.RellenarCombo("Select cSituacion from colegiados group by cSituacion ORDER BY cSituacion", cmbcSituacion, "cn")
        funcionesGenerales.RellenarCombo("Select premaat_situacion from colegiados group by premaat_situacion ORDER BY premaat_situacion", cmbPREMAAT, "cn")


        'Funciones para rellenar un COMBOBOX o un GRID (DATAGRIDVIEW)
        funcionesGenerales.RellenarComboDelegaciones(cmbDelegacion)


        Call RellenarComboEscuelaUniversitaria()
        Call RellenarComboRGPD()


        'Compruebo si existe la foto del colegiado del registro abierto
        HayFoto = funcionesGenerales.BuscarFoto(tcolegiado1.Text, PicFoto)
        ' The photo and signature lookups are keyed on tcolegiado1.Text, so the colegiado code
        ' must already be in that box when Load runs. The results are kept in HayFoto and
        ' HayFirma.
        HayFirma = funcionesGenerales.BuscarFotoFirma(tcolegiado1.Text, PicFotoFirma)


        'colocar objetos y tooltip
        Colocar_Objetos_Y_tooltip()


        'cargar etiquetas
        label.Visible = False


        '------------------------------------------------------
        'si estamos ingresando un nuevo colegiado desactivar botón de guardar
        '-------------------------------------------------------
        If Not importXml Then btn_guardar.Enabled = False
        ' Filling combos can fire TextChanged on cmbDelegacion, cmbPREMAAT or cmbRGPD1, and
        ' CambioEnCombos then sets Modificacion. Clearing it here keeps that setup from counting
        ' as a user edit and from causing a save prompt on close.
        Modificacion = False

        '------------------------------------------
        'Funcion que hace visible y no visible ciertos campos dependiendo del colegio
        '-------------------------------------------
        ParticularidadesColegios()

        pnlSRCDorteno.Width = 298
        pnlSRCDorteno.Height = 130
        pnlSRCDorteno.Location = New System.Drawing.Point(632, 445)

        ' Des_HabilitarTodoslosControles runs only for an existing record opened outside an XML
        ' import. New records and imports skip it.
        If Not EsNUEVO Then If Not importXml Then Call Des_HabilitarTodoslosControles()

        ' These three menu items are reset to hidden after ParticularidadesColegios has already
        ' run, so the Select below alone decides whether they show. For CACERES,
        ' ParticularidadesColegios shows the registro items, this step hides them, and the CACERES
        ' case shows them again.
        RegistroEntradasFundaciónToolStripMenuItem.Visible = False
        RegistroSalidasFundaciónToolStripMenuItem.Visible = False
        AltaDeColegiadoToolStripMenuItem.Visible = False 'para recomendar colegiados en otro colegio

        Select Case UCase(G_ProvinciaColegio)
            Case "TENERIFE"
                RegistroEntradasFundaciónToolStripMenuItem.Visible = True
                RegistroSalidasFundaciónToolStripMenuItem.Visible = True
                RegistroEntradasFundaciónToolStripMenuItem.Text = "Registro Entradas PREMAAT"
                RegistroSalidasFundaciónToolStripMenuItem.Text = "Registro Salidas PREMAAT"
            Case "CACERES"
                EditarAdministradorToolStripMenuItem.Visible = False
                ' EditarAdministrador is hidden and then shown again only for administrators, and
                ' only in CACERES. Other provinces keep its designer visibility.
                If G_Nivel_Administrador = True Then EditarAdministradorToolStripMenuItem.Visible = True
                RegistroEntradasFundaciónToolStripMenuItem.Visible = True
                RegistroSalidasFundaciónToolStripMenuItem.Visible = True
            Case "ALICANTE"
                AltaDeColegiadoToolStripMenuItem.Visible = True 'para recomendar colegiados en otro colegio
        End Select

        'estabilizó el cursor
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Runs from Load before ParticularidadesColegios, so a province case can still replace any
    ''' tooltip set here.
    ''' </summary>
    Private Sub Colocar_Objetos_Y_tooltip()

        ' Both panels are placed at the same point (11, 529), so they overlap and the visible one
        ' takes that spot.
        PanelFechaNacimiento.Location = New System.Drawing.Point(11, 529)
        PanelSociedad.Location = New System.Drawing.Point(11, 529)

        ' You can change what tooltip comes up by changing the value supplied to the SetToolTip method
        ToolTip1.SetToolTip(cmdAsignarCodigo2, "Calcular nuevo código, seleccionar primero el tipo de Colegiado o escribirlo")
        ToolTip1.SetToolTip(cmdBorrarColegiadoSociedad, "Elimina al Colegiado seleccionado de la Sociedad actual")
        ToolTip1.SetToolTip(cmdAgregarColegiadoaSociedad, "Agrega al Colegiado seleccionado en la Sociedad actual")
        ToolTip1.SetToolTip(chkNoRemesar, "Si está marcado, GENERA FACTURA, pero no le crea forma de Pago, la deja 'PENDIENTE'")
        ToolTip1.SetToolTip(Label45, "Colegio de procedencia")
        ToolTip1.SetToolTip(ProteccionDatos4, "Circulares Email (S/N) - Recibe Circulares por Email")
        ToolTip1.SetToolTip(cmbcSituacion, "Si seleccionamos la opción 'Deudor' o 'No Visar' se activará en ROJO al departamento de Visados")
        ToolTip1.SetToolTip(Label27, "Si seleccionamos la opción 'Deudor' o 'No Visar' se activará en ROJO al departamento de Visados")

        ' The tooltip copies txtTitulacion's text as it is now, so later edits to the box do not
        ' change it.
        ToolTip1.SetToolTip(txtTitulacion, txtTitulacion.Text)

    End Sub

    ''' <summary>
    ''' Uses reset-then-enable: the listed controls are hidden first, and each province case turns
    ''' on only what it needs. Controls that are changed only inside a case, such as chkBonoVisado,
    ''' cporreferencia, labelEmail2, Label86, Label16 and ProteccionDatos1, keep their designer
    ''' state for any province without a case.
    ''' </summary>
    Private Sub ParticularidadesColegios()
        'De momento lo dejo sin asignar como prueba para probar en varios colegios la gestión de redes sociales
        pnlRGPD.Visible = False
        'inicializar campos
        ProteccionDatos0.Visible = False
        ProteccionDatos2.Visible = False
        ProteccionDatos3.Visible = False
        ProteccionDatos4.Visible = False
        CertificadoEnPdfConFirmaToolStripMenuItem.Visible = False
        cconfiscal.Visible = False
        CuotaColegial2.Visible = False
        lblCuotaColegial.Visible = False
        lblDelegacion.Visible = False
        cmbDelegacion.Visible = False

        ' UCase makes the match ignore case, so "Alava" and "ALAVA" both pick the ALAVA case. An
        ' unmatched province keeps only the resets above.
        Select Case UCase(G_ProvinciaColegio)
            Case "ALAVA"
                ProteccionDatos0.Visible = True
                ProteccionDatos2.Visible = True
                ProteccionDatos3.Visible = True
                ProteccionDatos4.Visible = True
                lblCuotaColegial.Visible = True
                ' The spaces in the label text push the € sign to the right, next to the
                ' CuotaColegial2 box.
                lblCuotaColegial.Text = "Subven.                      €"
                CuotaColegial2.Visible = True
            Case "ALBACETE"
                pnlRGPD.Visible = True
                lblCedeDatos.Visible = False
            Case "ALICANTE"

                cColegiadoConSaldo.Visible = False
                cporreferencia.Visible = True
                cporreferencia.Location = New System.Drawing.Point(475, 120)
                cconfiscal.Visible = True

            Case "ASTURIAS"
                CuotaColegial2.Visible = True
                CuotaColegial2.Visible = True
                lblCuotaColegial.Visible = True
                lblCuotaColegial.Text = "Sg.Vida                 €"
            Case "CACERES"
                ' Load hides these two items again afterwards and then shows them for CACERES
                ' itself, so setting them here has no lasting effect.
                RegistroEntradasFundaciónToolStripMenuItem.Visible = True
                RegistroSalidasFundaciónToolStripMenuItem.Visible = True
                chkBonoVisado.Text = "Plan de Ayuda"
                chkBonoVisado.Location = New System.Drawing.Point(510, 99)
                cporreferencia.Visible = True
                cporreferencia.Text = "Desempleado"
                cporreferencia.Location = New System.Drawing.Point(515, 120)

                CertificadoSRCDortenoWordToolStripMenuItem.Visible = False
            Case "GRANADA"
                'Se cambia de icds
                CertificadoEnPdfConFirmaToolStripMenuItem.Visible = True
                cColegiadoConSaldo.Visible = True
                labelEmail2.Visible = True
                ' Granada shows ProteccionDatos4 but disabled. Its tooltip replaces the general
                ' one Colocar_Objetos_Y_tooltip set earlier in Load.
                ProteccionDatos4.Visible = True
                ProteccionDatos4.Enabled = False
                ToolTip1.SetToolTip(ProteccionDatos4, "REDIRECCIONA")
                lblRedEmail.Visible = True
            Case "CIUDAD REAL", "CUENCA"
                chkBonoVisado.Visible = False
            Case "CORDOBA"
                chkBonoVisado.Visible = False
                CuotaColegial2.Visible = True
                lblCuotaColegial.Visible = True
                lblCuotaColegial.Text = "Otros                      €"
                labelEmail2.Visible = True
            Case "LA RIOJA"
                chkBonoVisado.Visible = False
                Label86.Text = "Tlf móvil prof."
                Label16.Text = "Tlf profesional"
                labelEmail2.Visible = True
                ' ProteccionDatos1 is not part of the reset list, so only LA RIOJA and BALEARES
                ' change it. Here the four boxes form a column at x = 289, moved down 25 px each
                ' time (307, 332, 357).
                ProteccionDatos1.Visible = True
                ProteccionDatos1.Location = New System.Drawing.Point(289, 307)
                ProteccionDatos2.Visible = True
                ProteccionDatos2.Location = New System.Drawing.Point(289, 332)
                ProteccionDatos3.Visible = True
                ProteccionDatos3.Location = New System.Drawing.Point(289, 357)
                ProteccionDatos4.Visible = True
                CuotaColegial2.Visible = True
                lblCuotaColegial.Visible = True
                lblCuotaColegial.Text = "Otros                      €"
            Case "TENERIFE"
                chkBonoVisado.Visible = False
                Label86.Text = "Tlf móvil prof."
                Label16.Text = "Tlf profesional"
                CuotaColegial2.Visible = True
                lblCuotaColegial.Visible = True
                lblDelegacion.Visible = True
                lblDelegacion.Location = New System.Drawing.Point(429, 120)
                cmbDelegacion.Visible = True
                labelEmail2.Visible = True
                ProteccionDatos4.Visible = True
                '--------------------------
            Case "BALEARES"
                lblSMS1.Visible = True

                ProteccionDatos0.Visible = True
                ProteccionDatos1.Visible = True
                ProteccionDatos2.Visible = True
                ProteccionDatos3.Visible = True
                ProteccionDatos4.Visible = True

                Label86.Text = "Tlf móvil prof."
                Label16.Text = "Tlf profesional"


                labelEmail2.Visible = True

                '-------------
        End Select


    End Sub

#End Region

#Region "diferentes eventos: combo, Textbox, Modificación, .."

    ''' <summary>
    ''' Handles only Tcolegiado20. A typed "." is swallowed and a "," is sent in its place, so
    ''' decimals go in with a comma. PulsarTecla_TextBox also handles this box's KeyPress, so the
    ''' same key still sets the dirty flag.
    ''' </summary>
    Private Sub PulsarTecla2_TextBox(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Tcolegiado20.KeyPress
        'Poner la , en el formato hora

        Dim miTextBox As TextBox = CType(sender, TextBox)
        Select Case miTextBox.Name
            Case "Tcolegiado20"
                Select Case e.KeyChar
                    Case "."
                        SendKeys.Send("{,}")
                        e.Handled = True
                End Select

        End Select

    End Sub
    ''' <summary>
    ''' Shared by all the record's text boxes. Enter is turned into Tab to move focus and is marked
    ''' handled, so no Enter reaches the box. Any other key, even Backspace or one that changes
    ''' nothing, sets Modificacion and enables saving. Changes that do not come through a key press
    ''' do not set the flag here.
    ''' </summary>
    Private Sub PulsarTecla_TextBox(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CuotaColegial2.KeyPress, tcolegiado1.KeyPress, tcolegiado2.KeyPress, tcolegiado3.KeyPress, tcolegiado7.KeyPress, tcolegiado8.KeyPress, tcolegiado10.KeyPress, tcolegiado11.KeyPress, tcolegiado12.KeyPress, tcolegiado17.KeyPress, tcolegiado18.KeyPress, tcolegiado19.KeyPress, Tcolegiado20.KeyPress, tcolegiado21.KeyPress, tcolegiado22.KeyPress, tcolegiado29.KeyPress, tcolegiado31.KeyPress, tcolegiado32.KeyPress, tcolegiado33.KeyPress, tcolegiado34.KeyPress, tcolegiado35.KeyPress, tcolegiado41.KeyPress, tcolegiado42.KeyPress, tcolegiado44.KeyPress, tcolegiado45.KeyPress, tcolegiado46.KeyPress, tcolegiado47.KeyPress, tcolegiado51.KeyPress, tColegiado52.KeyPress, tcolegiado53.KeyPress, tcolegiado56.KeyPress, tcolegiado57.KeyPress, tcolegiado58.KeyPress, tcolegiado60.KeyPress, tcolegiado61.KeyPress, tcolegiado62.KeyPress, tcolegiado63.KeyPress, tcolegiado100.KeyPress, tweb.KeyPress, ttwitter.KeyPress, tlinkedin.KeyPress, tfacebook.KeyPress, txtacreedor.KeyPress, cIBANagenciaAbonos.KeyPress, cIBANagenciaCargos.KeyPress, claveSeguridadSocial.KeyPress, cFechaPrimeraColegiacion.KeyPress, txtFechaCaducidad.KeyPress, txtTitulacion.KeyPress, regtitulo.KeyPress
        Const KEYPRESS_ENTER As Char = Chr(13)

        Select Case e.KeyChar
            Case KEYPRESS_ENTER
                'Cambia el estado con el objeto actual
                SendKeys.Send("{TAB}")
                e.Handled = True


            Case Else
                Modificacion = True
                btn_guardar.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' It has no Handles clause, so it runs only for controls that attach it with AddHandler. Any
    ''' key press on those controls marks the record as changed.
    ''' </summary>
    Private Sub PulsarTecla_Observaciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        'Cargar valor de Modificacion a TRUE, la idea de poner esto es que si el Usuario Cambia el valor de esta casilla y luego sale del formulario, esté 
        'OBLIGADO a GUARDAR cambios antes de salir del formulario
        Modificacion = True
        btn_guardar.Enabled = True
    End Sub

    Private Sub Entrar_TextBox(ByVal sender As Object, ByVal e As System.EventArgs) Handles CuotaColegial2.Enter, tcolegiado1.Enter, tcolegiado2.Enter, tcolegiado3.Enter, tcolegiado7.Enter, tcolegiado8.Enter, tcolegiado10.Enter, tcolegiado11.Enter, tcolegiado12.Enter, tcolegiado17.Enter, tcolegiado18.Enter, tcolegiado19.Enter, Tcolegiado20.Enter, tcolegiado21.Enter, tcolegiado22.Enter, tcolegiado29.Enter, tcolegiado31.Enter, tcolegiado32.Enter, tcolegiado33.Enter, tcolegiado34.Enter, tcolegiado35.Enter, tcolegiado41.Enter, tcolegiado42.Enter, tcolegiado44.Enter, tcolegiado45.Enter, tcolegiado46.Enter, tcolegiado47.Enter, tcolegiado51.Enter, tColegiado52.Enter, tcolegiado53.Enter, tcolegiado56.Enter, tcolegiado57.Enter, tcolegiado58.Enter, tcolegiado60.Enter, tcolegiado61.Enter, tcolegiado62.Enter, tcolegiado63.Enter, tcolegiado100.Enter, tweb.Enter, ttwitter.Enter, tlinkedin.Enter, tfacebook.Enter, txtacreedor.Enter, cIBANagenciaAbonos.Enter, cIBANagenciaCargos.Enter, claveSeguridadSocial.Enter, cFechaPrimeraColegiacion.Enter, txtFechaCaducidad.Enter, txtTitulacion.Enter, regtitulo.Enter

        ' Gives the focused box the shared highlight colour. Salir_TextBox sets it back to white
        ' on leave.
        Dim IDCaja As TextBox = CType(sender, TextBox)
        'Código para el color del fondo del control 
        IDCaja.BackColor = variables.G_colorFondoTextBox

    End Sub

    Private Sub Salir_TextBox(ByVal sender As Object, ByVal e As System.EventArgs) Handles CuotaColegial2.Leave, tcolegiado1.Leave, tcolegiado2.Leave, tcolegiado3.Leave, tcolegiado7.Leave, tcolegiado8.Leave, tcolegiado10.Leave, tcolegiado11.Leave, tcolegiado12.Leave, tcolegiado17.Leave, tcolegiado18.Leave, tcolegiado19.Leave, Tcolegiado20.Leave, tcolegiado21.Leave, tcolegiado22.Leave, tcolegiado29.Leave, tcolegiado31.Leave, tcolegiado32.Leave, tcolegiado33.Leave, tcolegiado34.Leave, tcolegiado35.Leave, tcolegiado41.Leave, tcolegiado42.Leave, tcolegiado44.Leave, tcolegiado45.Leave, tcolegiado46.Leave, tcolegiado47.Leave, tcolegiado51.Leave, tColegiado52.Leave, tcolegiado53.Leave, tcolegiado56.Leave, tcolegiado57.Leave, tcolegiado58.Leave, tcolegiado60.Leave, tcolegiado61.Leave, tcolegiado62.Leave, tcolegiado63.Leave, tcolegiado100.Leave, tweb.Leave, ttwitter.Leave, tlinkedin.Leave, tfacebook.Leave, txtacreedor.Leave, cIBANagenciaAbonos.Leave, cIBANagenciaCargos.Leave, claveSeguridadSocial.Leave, cFechaPrimeraColegiacion.Leave, txtFechaCaducidad.Leave, txtTitulacion.Leave, regtitulo.Leave



        Dim IDCaja As TextBox = CType(sender, TextBox)


        '________________________________________________________________________________
        'Con esto consigo que vuelva a marcar bien el color cuando salga del objeto
        IDCaja.BackColor = Color.White

        Dim RESULTADO_IBAN As String


        Dim ValorNumerico As Double


        ' Select Case compares names with case, so each Case must match the control's Name
        ' exactly.
        Select Case IDCaja.Name
            Case "tcolegiado20", "tcolegiado29"
            Case "tcolegiado41", "tcolegiado42"
                ' IsNumeric and CDbl follow the current culture, and so does Format. Under a
                ' Spanish culture, "1234,5" becomes 1234.5 and shows as "1.234,50". An empty box
                ' is not numeric, so it is flagged too.
                If IsNumeric(IDCaja.Text) Then
                    'FORZAMOS el formato numerico a dos decimales
                    ValorNumerico = CDbl(IDCaja.Text)
                    IDCaja.Text = Format(ValorNumerico, "##,##0.00")
                Else
                    IDCaja.BackColor = Color.Red
                    Beep()
                    label.Text = "¡¡¡ Atención no es un número correcto !!! " & IDCaja.Text
                    label.Visible = True
                    ' Exit Sub leaves the box red and the message in the label. Focus still moves
                    ' on, so the value is not blocked, only marked.
                    Exit Sub

                End If

            Case "tcolegiado31", "txtacreedor" 'Campo CUENTA CONTABLE
                ' An empty account is allowed, and only a non-empty value has to be numeric.
                If IDCaja.Text <> "" Then

                    If Not IsNumeric(IDCaja.Text) Then
                        IDCaja.BackColor = Color.Red
                        Beep()
                        label.Text = "¡¡¡ Atención no se admiten letras en campo Cuenta Contable !!! " & IDCaja.Text
                        label.Visible = True
                        Exit Sub
                    End If
                End If

            Case "tcolegiado12", "tweb", "ttwitter", "tlinkedin", "tfacebook" 'Campos de la RRSS
                ' Web and social media fields are stored in lower case.
                IDCaja.Text = VB.LCase(IDCaja.Text)
            Case "tcolegiado2", "tcolegiado3"  'Campos de nombre y apellidos
                IDCaja.Text = VB.UCase(IDCaja.Text)
            Case "tcolegiado18", "tcolegiado19" 'Quito blancos al principio y al final y pongo todo en mayúsculas
                ' The account text is trimmed and upper-cased before the check, so " es12 " is
                ' sent as "ES12".
                IDCaja.Text = VB.Trim(IDCaja.Text)
                IDCaja.Text = VB.UCase(IDCaja.Text)

                If IDCaja.Text <> "" Then
                    '-----------------------------------------------------------------------------------------------------
                    'Llamamos a la compropación de la cuenta corriente para comprobar si tiene formato adecuado BANCO y DCs
                    '-----------------------------------------------------------------------------------------------------
                    RESULTADO_IBAN = funcionesGenerales.ComprobarIBAN(IDCaja.Text)

                    ' ComprobarIBAN returns "OK" for a valid account, and any other text is shown
                    ' after the warning. Example: a result "DC incorrecto" shows "¡¡¡Revisar
                    ' CUENTA CORRIENTE!!! DC incorrecto".
                    If RESULTADO_IBAN <> "OK" Then

                        label.Text = "¡¡¡Revisar CUENTA CORRIENTE!!! " & RESULTADO_IBAN
                        label.Visible = True
                        'Poner aquí color fondo del IDCaja
                        Beep()
                        IDCaja.BackColor = Color.Red
                    Else
                        IDCaja.BackColor = Color.White
                        label.Text = ""
                        ' Only this branch clears the shared label, so a warning left by another
                        ' field stays until an account passes or a new message replaces it.
                        label.Visible = False

                    End If
                End If
            Case Else

        End Select

    End Sub
    Private Sub cboAcreditado_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cboAcreditado.MouseDown

    End Sub
    ''' <summary>
    ''' TextChanged also fires when code sets the text, as it can while combos are filled, which is
    ''' why Load clears Modificacion afterwards.
    ''' </summary>
    Private Sub CambioEnCombos(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDelegacion.TextChanged, cmbPREMAAT.TextChanged, cmbRGPD1.TextChanged
        Modificacion = True
        btn_guardar.Enabled = True
    End Sub
    ''' <summary>
    ''' CheckedChanged fires on every change, whether the user or code makes it, and each one marks
    ''' the record changed.
    ''' </summary>
    Private Sub CambioCheckBox(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBonoVisado.CheckedChanged, NoRemesarSRC.CheckedChanged, cporreferencia.CheckedChanged, conPREMAAT.CheckedChanged, cconfiscal.CheckedChanged, Incom_Activo.CheckedChanged, Inhab_Activo.CheckedChanged
        Modificacion = True
        btn_guardar.Enabled = True
    End Sub
    ''' <summary>
    ''' Changing a radio selection also fires CheckedChanged on the button that loses the check, so
    ''' this runs for both buttons. The otadmin buttons only set the dirty flag.
    ''' </summary>
    Private Sub CambioRadioButton(ByVal sender As Object, ByVal e As System.EventArgs) Handles OSituacion0.CheckedChanged, OSituacion1.CheckedChanged, otadmin1.CheckedChanged, otadmin2.CheckedChanged, otadmin3.CheckedChanged, otadmin4.CheckedChanged

        Modificacion = True
        btn_guardar.Enabled = True


        Dim IDOpcionButton As RadioButton = CType(sender, RadioButton)

        ' The colour and the cause-of-leaving panel follow the name of the button that raised the
        ' event. OSituacion0 gives steel blue with the panel hidden, and OSituacion1 gives red
        ' with PanelCausaBaja shown.
        Select Case IDOpcionButton.Name
            Case "OSituacion0"
                Panel1.BackColor = Color.LightSteelBlue
                PanelCausaBaja.Visible = False
            Case "OSituacion1", "OSituacion2"
                Panel1.BackColor = Color.Red
                PanelCausaBaja.Visible = True
        End Select


    End Sub

    ''' <summary>
    ''' Either sex button changing marks the record as changed.
    ''' </summary>
    Private Sub Osexo0_CAMBIADO(sender As Object, e As EventArgs) Handles Osexo0.CheckedChanged, Osexo1.CheckedChanged
        Modificacion = True
        btn_guardar.Enabled = True
    End Sub

#End Region



End Class

' Acts as the backdrop launcher screen. Load enables or disables the accounting and remittance
' buttons from global permission flags. It then fills the updates label from the open connection
' `cn`, and in "Agencia" work mode rearranges and recolours the buttons through AparienciaAgencia
' and pintarBotones. The click handlers open search, invoice, accounting, register and collection
' forms, often passing one of two company strings. Two routines drive an Internet Explorer window
' through COM to fill web login forms from global credentials.
Imports System.Data.SqlClient
Imports syveZo.frm_registros_generales


Public Class fprincipal_fondo

    ''' <summary>
    ''' Whenever focus leaves, the form drops to the bottom of the z-order so the windows opened
    ''' from it stay in front.
    ''' </summary>
    Private Sub fprincipal_fondo_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        Me.SendToBack()
    End Sub

    ''' <summary>
    ''' Creates a new owner-search form each call and parents it to FORM_PRINCIPAL, so repeated
    ''' calls open several independent windows.
    ''' </summary>
    Sub Form2_Busquedas_Propietarios()
        Dim fb As New fbusquedapro
        fb.MdiParent = FORM_PRINCIPAL
        fb.Show()
    End Sub

    ''' <summary>
    ''' Order matters: permissions are applied before AparienciaAgencia, which then hides some of
    ''' the same buttons, so in agency mode visibility is decided last. If cargarGridActualizaciones
    ''' throws, the agency look is never applied.
    ''' </summary>
    Private Sub fprincipal_fondo_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Double buffering with AllPaintingInWmPaint makes the form paint in one pass, which
        ' reduces flicker behind the background image.
        Me.SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.UserPaint, True)

        fxg_principal.Text = Mi_Version

        Me.Height = 773
        Me.Width = 1397

        ' REQUISITOS
        If G_Nivel_Contabilidad = True Then
            ' Both branches set Enabled explicitly, so the result depends only on the flag and
            ' never on the designer's default state.
            cmdFactP.Enabled = True
            cmdFactC.Enabled = True

        Else
            cmdFactP.Enabled = False
            cmdFactC.Enabled = False
        End If

        ' The remittance level gates three buttons together: collections, remittances and
        ' transfers.
        If G_Nivel_Remesas = True Then
            cmdCobros.Enabled = True
            btnRemesas.Enabled = True
            btnTransferencias.Enabled = True
        Else
            cmdCobros.Enabled = False
            btnRemesas.Enabled = False
            btnTransferencias.Enabled = False
        End If


        ' Requires `cn` to be open already, because the query runs on it directly.
        cargarGridActualizaciones()

        ' Only the exact value "Agencia" switches layout; any other mode keeps the designer
        ' layout.
        If G_MODO_TRABAJO = "Agencia" Then
            AparienciaAgencia()
        End If


    End Sub


    ''' <summary>
    ''' Rebuilds the label from scratch on each call: it starts with G_ultima_actualizacion, then
    ''' appends one "- description" line for each of the six newest rows whose age is under 30 days.
    ''' For example, rows aged 2, 15 and 40 days add two lines, newest first. Because the text is
    ''' reset first, calling it again to refresh does not duplicate lines.
    ''' </summary>
    Private Sub cargarGridActualizaciones()

        Dim cmd As New SqlClient.SqlCommand
        Dim dt As New DataTable
        Dim sql As String
        Dim fecha As String
        Dim detalles As String
        sql = "Select top (6) fecha,descripcion,datediff(day,fecha,GETDATE())as dias from actualizaciones order by fecha desc"

        lblActualizaciones.Text = G_ultima_actualizacion

        cmd = New SqlCommand(sql, cn)
        dt.Load(cmd.ExecuteReader)
        For Each row As DataRow In dt.Rows
            ' The column lookup "DIAS" matches the lowercase alias "dias" because DataRow column
            ' names resolve case-insensitively when no exact match exists. DATEDIFF(day) counts
            ' midnight boundaries crossed, so yesterday evening already counts as 1.
            If row("DIAS") < 30 Then
                fecha = Format(row("fecha"), "dd/MM/yyyy")
                detalles = row("descripcion")
                lblActualizaciones.Text = lblActualizaciones.Text & vbCrLf & "- " & detalles
            End If
        Next

        dt = Nothing
        cmd = Nothing

    End Sub

    Private Sub btn_colegiados_Click(sender As Object, e As EventArgs)


        Call Abrir_Form_Busquedas_Colegiados()


    End Sub


    Private Sub btn_salir_Click(sender As Object, e As EventArgs)

        End


    End Sub

    ''' <summary>
    ''' Hiding keeps the instance and its state alive, so the form can be shown again without
    ''' running Load a second time.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Visible = False
    End Sub

    Private Sub Label11_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub cmdColegiados_Click(sender As Object, e As EventArgs) Handles cmdColegiados.Click

        Call Abrir_Form_Busquedas_Colegiados()
    End Sub

    Private Sub fxg_principal_Click(sender As Object, e As EventArgs) Handles fxg_principal.Click

    End Sub

    ''' <summary>
    ''' End stops the application at once, without raising form closing events.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Try
            End
        Catch ex As Exception
            MsgBox("CIERRRE TODAS LAS VENTANAS ABIERTAS", vbExclamation)
        End Try

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Call Abrir_Form_Busquedas_Propietarios()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Call Abrir_Form_Busquedas_Clientes()
    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' The company combo is set after the open call, on the search form held in
    ''' Public_form_fBusquedasFacturas_V2. cmdFactM does the same with the other company string.
    ''' </summary>
    Private Sub cmdFactF_Click(sender As Object, e As EventArgs) Handles cmdFactF.Click

        Call Abrir_Form_Busquedas_Facturas()
        Public_form_fBusquedasFacturas_V2.cmbEmpresa.Text = "COAAT"

    End Sub

    ''' <summary>
    ''' Works on the default instance, which keeps priv_Empresa between uses. Each invoice and
    ''' accounting handler therefore sets the company before ShowDialog, and the call blocks until
    ''' the dialog closes. cmdFactG is the same with the other company string.
    ''' </summary>
    Private Sub cmdFactS_Click(sender As Object, e As EventArgs) Handles cmdFactS.Click
        With econ_NuevaFactura_v2
            .priv_Empresa = "COAAT"
            .ShowDialog()
        End With


    End Sub

    ''' <summary>
    ''' Accounting pair: cmdFactC and cmdFactP differ only in the company passed, and both are gated
    ''' by G_Nivel_Contabilidad in Load.
    ''' </summary>
    Private Sub cmdFactC_Click(sender As Object, e As EventArgs) Handles cmdFactC.Click

        With econ_Contabilidad_v2
            .priv_Empresa = "COAAT"
            .ShowDialog()
        End With

    End Sub

    Private Sub cmdFactM_Click(sender As Object, e As EventArgs) Handles cmdFactM.Click
        Call Abrir_Form_Busquedas_Facturas()
        Public_form_fBusquedasFacturas_V2.cmbEmpresa.Text = "AGENCIA"

    End Sub

    Private Sub cmdFactG_Click(sender As Object, e As EventArgs) Handles cmdFactG.Click

        With econ_NuevaFactura_v2
            .priv_Empresa = "AGENCIA"
            .ShowDialog()
        End With
    End Sub

    Private Sub cmdFactP_Click(sender As Object, e As EventArgs) Handles cmdFactP.Click

        With econ_Contabilidad_v2
            .priv_Empresa = "AGENCIA"
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Opens the agenda grid non-modally through its default instance, so a second click reuses the
    ''' same window.
    ''' </summary>
    Private Sub cmdUsuarios_Click(sender As Object, e As EventArgs) Handles cmdUsuarios.Click
        fAgenda_grid.Show()
        Exit Sub

    End Sub

    ''' <summary>
    ''' Opens the help address with whatever program the system associates with it.
    ''' </summary>
    Private Sub cmdParametros_Click(sender As Object, e As EventArgs) Handles cmdAyuda.Click
        Process.Start("http://docs.example/manual/")
    End Sub

    Private Sub btn_otros_Click(sender As Object, e As EventArgs)

        econ_BusquedaCobros_v2.FormularioAgregarDevolucionesManuales()

    End Sub

    Private Sub Label14_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles cmdContratos.Click

        Abrir_Form_Busquedas_Contratos()
        Exit Sub

    End Sub

    ''' <summary>
    ''' Collections search is modal, so this screen waits until it is closed.
    ''' </summary>
    Private Sub Button5_Click_1(sender As Object, e As EventArgs) Handles cmdCobros.Click
        econ_BusquedaCobros_v2.ShowDialog()
    End Sub

    ''' <summary>
    ''' Has no Handles clause; when invoked it simply reloads the updates label.
    ''' </summary>
    Private Sub Button5_Click_2(sender As Object, e As EventArgs)
        cargarGridActualizaciones()
    End Sub


    ''' <summary>
    ''' The register form takes a mode string in its constructor. The four register handlers pass
    ''' four different strings (entry and exit, each plain or agency), and each click opens a new
    ''' non-modal window.
    ''' </summary>
    Private Sub cmdCOAATRegEntrada_Click(sender As Object, e As EventArgs) Handles cmdCOAATRegEntrada.Click

        Dim f As New frm_registros_generales("Entrada")
        f.Show()

    End Sub

    Private Sub cmdCOAATRegSalida_Click(sender As Object, e As EventArgs) Handles cmdCOAATRegSalida.Click
        Dim f As New frm_registros_generales("Salida")
        f.Show()
    End Sub

    Private Sub cmdAgenciaRegEntrada_Click(sender As Object, e As EventArgs) Handles cmdAgenciaRegEntrada.Click
        Dim f As New frm_registros_generales("Entrada Agencia")
        f.Show()
    End Sub

    Private Sub cmdAgenciaRegSalida_Click(sender As Object, e As EventArgs) Handles cmdAgenciaRegSalida.Click
        Dim f As New frm_registros_generales("Salida Agencia")
        f.Show()

    End Sub


    Private Sub ABRIR_Remesas()

    End Sub

    Private Sub ABRIR_Transferencias()

    End Sub

    Private Sub ABRIR_Historicos()

    End Sub

    ''' <summary>
    ''' Remittances open modally, while transfers below open modelessly via their default instance.
    ''' </summary>
    Private Sub btnRemesas_Click(sender As Object, e As EventArgs) Handles btnRemesas.Click

        fRemesas.ShowDialog()
    End Sub


    Private Sub btnTransferencias_Click(sender As Object, e As EventArgs) Handles btnTransferencias.Click

        fTransferencias.Show()

    End Sub


    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click

    End Sub


    Private Sub lblActualizaciones_Click(sender As Object, e As EventArgs) Handles lblActualizaciones.Click

    End Sub

    ''' <summary>
    ''' Wired to btnAuzalan despite its name; it runs the first web login, which fills the fields
    ''' and submits.
    ''' </summary>
    Private Sub btnFormacion_Click(sender As Object, e As EventArgs) Handles btnAuzalan.Click
        AbrirAuzalan()

        Exit Sub

    End Sub


#Region "Funciones de apariencia"
    ''' <summary>
    ''' Agency look: swaps the background, shows Panel1 and turns label text black to suit the white
    ''' back colour. It then moves the contracts and agency invoice buttons into place, shows the
    ''' internal contracts button and hides the other company's invoice, accounting and register
    ''' buttons. Recolouring happens last in pintarBotones.
    ''' </summary>
    Private Sub AparienciaAgencia()
        Me.BackgroundImage = My.Resources.fondoAgencia2
        BackColor = Color.White
        Panel1.Visible = True
        Label82.Text = "CONTRATOS"
        Label1.ForeColor = Color.Black
        Label2.ForeColor = Color.Black
        Label15.ForeColor = Color.Black
        Label17.ForeColor = Color.Black
        Label82.ForeColor = Color.Black
        lblActualizaciones.ForeColor = Color.Black
        Label16.ForeColor = Color.Black
        fxg_principal.ForeColor = Color.Black

        ' Fixed pixel positions assume the 1397 x 773 size set in Load.
        cmdContratos.Location = New Point(423, 98)
        cmdContratosInternos.Location = New Point(525, 98)
        cmdFactM.Location = New Point(699, 199)
        cmdFactG.Location = New Point(800, 199)

        cmdContratosInternos.Visible = True
        cmdContratos.Text = "contr. agencia"
        cmdFactF.Visible = False
        cmdFactS.Visible = False
        cmdFactC.Visible = False
        cmdCOAATRegEntrada.Visible = False
        cmdCOAATRegSalida.Visible = False

        pintarBotones()

    End Sub

    ''' <summary>
    ''' Gives every listed button the same RGB background and swaps in resource images. It also
    ''' hides cmdFactP, so in agency mode both accounting buttons end up hidden whatever
    ''' G_Nivel_Contabilidad says.
    ''' </summary>
    Private Sub pintarBotones()


        cmdColegiados.BackColor = Color.FromArgb(224, 43, 32)
        Button3.BackColor = Color.FromArgb(224, 43, 32)
        Button4.BackColor = Color.FromArgb(224, 43, 32)
        cmdAgenciaRegEntrada.BackColor = Color.FromArgb(224, 43, 32)
        cmdAgenciaRegSalida.BackColor = Color.FromArgb(224, 43, 32)
        cmdContratos.BackColor = Color.FromArgb(224, 43, 32)
        cmdContratosInternos.BackColor = Color.FromArgb(224, 43, 32)
        cmdFactM.BackColor = Color.FromArgb(224, 43, 32)
        cmdFactP.BackColor = Color.FromArgb(224, 43, 32)
        cmdFactG.BackColor = Color.FromArgb(224, 43, 32)
        cmdUsuarios.BackColor = Color.FromArgb(224, 43, 32)
        btnAuzalan.BackColor = Color.FromArgb(224, 43, 32)
        cmdformacion.BackColor = Color.FromArgb(224, 43, 32)
        cmdAyuda.BackColor = Color.FromArgb(224, 43, 32)
        Button2.BackColor = Color.FromArgb(224, 43, 32)
        cmdCobros.BackColor = Color.FromArgb(224, 43, 32)
        btnRemesas.BackColor = Color.FromArgb(224, 43, 32)
        Button7.BackColor = Color.FromArgb(224, 43, 32)
        btnTransferencias.BackColor = Color.FromArgb(224, 43, 32)

        cmdColegiados.Image = My.Resources.btncolegiados1
        Button3.Image = My.Resources.btnPropietario
        Button4.Image = My.Resources.btnclientes3
        cmdAgenciaRegEntrada.Image = My.Resources.btnregistros2
        cmdAgenciaRegSalida.Image = My.Resources.btnregistros2
        cmdContratos.Image = My.Resources.registroc4
        cmdContratos.ImageAlign = ContentAlignment.TopCenter
        cmdFactM.Image = My.Resources.btnfacturas1
        cmdFactP.Visible = False
        cmdFactG.Image = My.Resources.btnfacturas1
        Button2.Image = My.Resources.btnsalir1
        btnRemesas.Image = My.Resources.btntransferencias
        btnTransferencias.Image = My.Resources.btntransferencias
        cmdCobros.Image = My.Resources.btnCobros

    End Sub
#End Region


    Private Sub cmdContratosInternos_Click(sender As Object, e As EventArgs) Handles cmdContratosInternos.Click
        Abrir_Form_Busquedas_ContratosInternos()
    End Sub

    Private Sub Button5_Click_3(sender As Object, e As EventArgs) Handles cmdformacion.Click

        Abrir_formacion_Auzalan()

    End Sub


#Region "Funciones de integracion con moodle"
    ''' <summary>
    ''' Opens a visible Internet Explorer window over COM, navigates and waits for loading, then
    ''' collects all input elements once. It makes three passes over them: it fills txtUsuario with
    ''' G_AUZALAN_Usuario, fills txtPassword with G_AUZALAN_Pass, then clicks btnLoguear. Each pass
    ''' stops at its first match; if a name is missing, that pass does nothing and raises no error.
    ''' </summary>
    Private Sub AbrirAuzalan()

        Dim IEL As SHDocVw.InternetExplorer = New SHDocVw.InternetExplorer()
        IEL.Visible = True
        IEL.Navigate("https://auzalan.net/views/login/login.aspx")

        ' The loop waits until ReadyState reaches complete and Busy turns false, so the input
        ' fields exist when the search below runs.
        While (IEL.ReadyState <> SHDocVw.tagREADYSTATE.READYSTATE_COMPLETE) Or IEL.Busy = True
        End While

        ''CARGAMOS EL NUESTRO USURIO Y PASS
        Dim doc As mshtml.HTMLDocument = IEL.Document
        Dim elements As mshtml.IHTMLElementCollection
        Dim element As mshtml.IHTMLElement
        elements = doc.getElementsByTagName("input")
        Dim att As String

        For Each element In elements

            ' Inputs without a name attribute return Nothing here, so the check keeps ToString
            ' from being called on Nothing.
            If element.getAttribute("name") IsNot Nothing Then

                att = element.getAttribute("name").ToString()

                ' Name comparison is exact, so the page's field names must match this casing.
                If att = "txtUsuario" Then
                    element.setAttribute("value", G_AUZALAN_Usuario)
                    Exit For
                End If

            End If
        Next

        For Each element In elements

            If element.getAttribute("name") IsNot Nothing Then

                att = element.getAttribute("name").ToString()

                If att = "txtPassword" Then
                    element.setAttribute("value", G_AUZALAN_Pass)
                    Exit For
                End If

            End If
        Next

        ' The submit click runs last, so both values are already set when the form posts.
        For Each element In elements

            If element.getAttribute("name") IsNot Nothing Then

                att = element.getAttribute("name").ToString()

                If att = "btnLoguear" Then
                    ''ENVIO EL FORMULARIO
                    element.click()
                    Exit For
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Follows the same steps as AbrirAuzalan but for a different login page with lowercase field
    ''' names. It has no submit pass, so the user finishes the login in the opened window.
    ''' </summary>
    Private Sub Abrir_formacion_Auzalan()

        Dim IEL As SHDocVw.InternetExplorer = New SHDocVw.InternetExplorer()
        IEL.Visible = True
        IEL.Navigate("https://formacion.auzalan.net/project/login/login.aspx")

        While (IEL.ReadyState <> SHDocVw.tagREADYSTATE.READYSTATE_COMPLETE) Or IEL.Busy = True
        End While

        ''CARGAMOS EL NUESTRO USURIO Y PASS
        Dim doc As mshtml.HTMLDocument = IEL.Document
        Dim elements As mshtml.IHTMLElementCollection
        Dim element As mshtml.IHTMLElement
        elements = doc.getElementsByTagName("input")
        Dim att As String

        For Each element In elements

            If element.getAttribute("name") IsNot Nothing Then

                att = element.getAttribute("name").ToString()

                If att = "txtusuario" Then
                    element.setAttribute("value", G_AUZALAN_Usuario)
                    Exit For
                End If

            End If
        Next

        For Each element In elements

            If element.getAttribute("name") IsNot Nothing Then

                att = element.getAttribute("name").ToString()

                If att = "txtpassword" Then
                    element.setAttribute("value", G_AUZALAN_Pass)
                    Exit For
                End If

            End If
        Next

    End Sub

#End Region



End Class

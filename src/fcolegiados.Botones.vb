Imports System.Data.SqlClient
Imports System.Globalization
Imports System.IO

Partial Public Class fcolegiados
    Inherits Form

    '============================================================
    'Indica si el Colegiado ha sido modificado o es un colegiado
    'nuevo
    '============================================================

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Closes without saving here; the FormClosing handler then checks Modificacion and decides
        ' whether to ask about saving first.
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_guardar.Click
        ' The Boolean that Almacenar returns is ignored here, whereas AbrirVentanillaUnica and the
        ' closing handler both act on it.
        Almacenar()
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Opens the help page with the system's default handler for the address; no record data is
        ' involved.
        System.Diagnostics.Process.Start("http://ayuda.example/a01-02-00-ventana-colegiado/")

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim pathDirectorio As String

        ' The folder path is a plain concatenation of G_PathColegiados and the code in
        ' tcolegiado1, so the base path must end with its own separator. For example, a base
        ' ending in "\" and code 1234 give "...\1234". An empty code gives the base folder itself.
        pathDirectorio = G_PathColegiados & tcolegiado1.Text

        Try
            ' Both branches end by opening Explorer on the folder. When the folder is missing, it
            ' is created first, together with any missing parent folders.
            If Directory.Exists(pathDirectorio) Then
                'Abrir la carpeta
                Process.Start("explorer.exe", pathDirectorio)
            Else
                'Crear la carpeta y abrirla
                Directory.CreateDirectory(pathDirectorio)
                Process.Start("explorer.exe", pathDirectorio)
            End If

        Catch ex As Exception
            ' A failure in creating the folder or starting Explorer is only logged through
            ' AlmacenarERROR; nothing in this handler shows a message to the user.
            AlmacenarERROR("Incidencia-27", ex.Message, "Creando carpeta en colegiados", False)
        End Try

    End Sub

    Private Sub cmdVentanillaUnica_Click(sender As Object, e As EventArgs) Handles cmdVentanillaUnica.Click

        AbrirVentanillaUnica()
    End Sub
    ''' <summary>
    ''' Shared by the button and the menu item. Pending edits are saved first, and if Almacenar
    ''' returns False the window is not opened, so it never shows a record whose save failed.
    ''' </summary>
    Private Sub AbrirVentanillaUnica()
        Dim resultado As Boolean = True
        If Modificacion Then
            resultado = Almacenar()
        End If
        If resultado Then
            ' This window is given tcolegiado0, whereas the folder, extranet and certificate
            ' actions here use tcolegiado1.
            Dim VU As New Colg_VentanillaUnica

            'pasar el código del Colegiado
            VU.MostrarColegiado(tcolegiado0.Text)

            ' ShowDialog blocks this form until the window is closed.
            VU.ShowDialog()
        End If
    End Sub

    Private Sub IncidenciasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IncidenciasToolStripMenuItem.Click

    End Sub

    Private Sub GuardarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GuardarToolStripMenuItem.Click
        Almacenar()
    End Sub

    Private Sub SalirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalirToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Passes the code from tcolegiado1 and the text of MDngalvaTordo. Unlike AbrirVentanillaUnica,
    ''' it does not save pending edits before opening the window.
    ''' </summary>
    Private Sub boton_otros_galvator()
        '-------------------------------------------------------------
        'CÓDIGO COMÚN PARA LOS BOTONES
        '* Otros
        '* Opción del menú contextual "Extranet galvaTor"
        '-------------------------------------------------------------

        Dim OtrosColeg As New Colg_OtrosGalvator

        OtrosColeg.MostrarColegiado(tcolegiado1.Text, MDngalvaTordo.Text)

        OtrosColeg.ShowDialog()

    End Sub


    Private Sub cmdotros_Click(sender As Object, e As EventArgs) Handles cmdotros.Click
        boton_otros_galvator()
    End Sub

    Private Sub ExtranetGalvaTorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExtranetGalvaTorToolStripMenuItem.Click
        boton_otros_galvator()
    End Sub


    Private Sub VentanillaÚnicaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VentanillaÚnicaToolStripMenuItem.Click

        AbrirVentanillaUnica()
    End Sub
    Private Sub cmdFormacion_Click(sender As Object, e As EventArgs) Handles cmdFormacion.Click

        ' Must run before the URL is built, because it fills galvaTor_usuario and
        ' galvaTor_password with values already escaped for a query string.
        galvaTor_claves_Colegiado()

        ' No emptiness check is made here. The URL uses whatever the two fields hold, which, when
        ' the lookup finds no row, is their value from any earlier call.
        fWebBrowser.WebBrowser1.Navigate(G_PathgalvaTorAutentication & "?usr=" & galvaTor_usuario & "&pas=" & galvaTor_password & "&pagina=formacion/paulavirtual.asp")
        ' fWebBrowser is navigated and shown modally through its default form instance.
        fWebBrowser.ShowDialog()

    End Sub
    Private Sub cmdEmpleo_Click(sender As Object, e As EventArgs) Handles cmdEmpleo.Click
        galvaTor_claves_Colegiado()
        fWebBrowser.WebBrowser1.Navigate(G_PathgalvaTorAutentication & "?usr=" & galvaTor_usuario & "&pas=" & galvaTor_password & "&pagina=bolsa/bolsa_enviada.asp")

        fWebBrowser.ShowDialog()

    End Sub

    Private Sub cmdEconomico_Click(sender As Object, e As EventArgs) Handles cmdEconomico.Click
        Dim galvaTor_presentar As String

        galvaTor_claves_Colegiado()

        ' Or evaluates both sides; either value being empty blocks the page and shows the warning
        ' instead.
        If galvaTor_usuario = "" Or galvaTor_password = "" Then
            galvaTor_presentar = "NO"
        Else
            galvaTor_presentar = "SI"
        End If
        If galvaTor_presentar = "SI" Then

            ' Opened with the system's default handler rather than in fWebBrowser.
            Process.Start(G_PathgalvaTorAutentication & "?usr=" & galvaTor_usuario & "&pas=" & galvaTor_password & "&pagina=desktop/economica.asp")
        Else
            MsgBox("Falta usuario o contraseña del Colegiado", MsgBoxStyle.Exclamation)
        End If

    End Sub
    ''' <summary>
    ''' Reads usuario and clave through cnExtranet for the official code in tcolegiado1, which is
    ''' passed as a parameter rather than in the SQL text. A null column, or no matching row, leaves
    ''' the previous value of that field untouched. If several rows match, the last non-null value
    ''' wins.
    ''' </summary>
    Private Sub galvaTor_claves_Colegiado()
        Dim Consulta As String

        Consulta = "Select usuario,clave from colegiados where ccolegiadooficial=@ccolegiadooficial"

        Dim tabla As New DataTable

        Try
            tabla.TableName = "TablaLectura"

            Dim datos As New SqlCommand(Consulta, cnExtranet)
            datos.Parameters.AddWithValue("@ccolegiadooficial", tcolegiado1.Text)
            ' ExecuteReader needs cnExtranet to be open already. Load copies every returned row
            ' into the table.
            tabla.Load(datos.ExecuteReader)

            For Each Fila As DataRow In tabla.Rows

                'nuevos campos
                If Not IsDBNull(Fila("usuario")) Then galvaTor_usuario = Uri.EscapeDataString(Fila("usuario"))
                ' EscapeDataString percent-encodes the value so that characters such as & or
                ' spaces cannot split the query string; for example, "a&b" becomes "a%26b".
                If Not IsDBNull(Fila("clave")) Then galvaTor_password = Uri.EscapeDataString(Fila("clave"))

            Next
            tabla = Nothing
            datos = Nothing

        Catch ex As Exception
            ' The message is shown in the form's label and logged. The credential fields keep
            ' whatever they held before the call.
            label.Text = ex.Message
            label.Visible = True
            AlmacenarERROR("Incidencia-41", ex.Message, "Colg_OtrosColeg - MostrarColegiado", False)
        End Try
    End Sub

    Private Sub cmdCarpetaWeb_Click(sender As Object, e As EventArgs) Handles cmdCarpetaWeb.Click
        Dim pathDirectorio As String

        ' Same path rule as the local folder button, but built on G_PathColegiadosWEB.
        pathDirectorio = G_PathColegiadosWEB & tcolegiado1.Text

        Try
            'Se crea una serie de subcarpetas especificas para cada Colegio
            Select Case UCase(G_ProvinciaColegio)
                ' Only these two offices get the five fixed subfolders. Creating a subfolder also
                ' creates pathDirectorio, so for them the folder already exists at the check
                ' below.
                Case "CACERES", "CUENCA"
                    If Not System.IO.Directory.Exists(pathDirectorio & "\MUSAAT") Then
                        System.IO.Directory.CreateDirectory(pathDirectorio & "\MUSAAT")
                    End If
                    If Not System.IO.Directory.Exists(pathDirectorio & "\PREMAAT") Then
                        System.IO.Directory.CreateDirectory(pathDirectorio & "\PREMAAT")
                    End If
                    If Not System.IO.Directory.Exists(pathDirectorio & "\CERTIFICADOS") Then
                        System.IO.Directory.CreateDirectory(pathDirectorio & "\CERTIFICADOS")
                    End If
                    If Not System.IO.Directory.Exists(pathDirectorio & "\COLEGIO") Then
                        System.IO.Directory.CreateDirectory(pathDirectorio & "\COLEGIO")
                    End If
                    If Not System.IO.Directory.Exists(pathDirectorio & "\FORMACION") Then
                        System.IO.Directory.CreateDirectory(pathDirectorio & "\FORMACION")
                    End If

            End Select

            ' For every other office, the folder is created here if it is missing and then opened.
            If Directory.Exists(pathDirectorio) Then
                'Abrir la carpeta
                Process.Start("explorer.exe", pathDirectorio)
            Else
                'Crear la carpeta y abrirla
                Directory.CreateDirectory(pathDirectorio)
                Process.Start("explorer.exe", pathDirectorio)
            End If

        Catch ex As Exception
            ' Uses the same incident code and text as the local folder button, so log entries from
            ' the two buttons read alike.
            AlmacenarERROR("Incidencia-27", ex.Message, "Creando carpeta en colegiados", False)
        End Try

    End Sub

    Private Sub ImprimirCertificadoColegiadoGR()
        '-------------------------------------------------------------------------------------
        'Certificado de colegiación en Word
        'Se copia el documento de Word y se modifica la ruta
        '-------------------------------------------------------------------------------------

        Dim fichero_plantilla As String
        ' This copy runs before the Try, so a failure in CopiaPlantilla is not handled by the
        ' Catch below. Word then works on the path that CopiaPlantilla returns.
        fichero_plantilla = CopiaPlantilla(G_PathReportsNET & "certificado_v1.docx", "docx")

        Dim Doc As Object
        ' Set to Nothing so the Catch can pass it to CerrarWord even when the failure happens
        ' before Word is created.
        Dim WordApp As Object = Nothing


        Dim Situacion_colegiado As String
        Dim Nombre As String
        Dim Apellidos As String
        Dim Tratamiento As String
        Dim cFechaAlta As Date

        Try

            Situacion_colegiado = cboAcreditado.Text

            ' Three checks run in order: the status must be one of three values, the
            ' first-colegiation date must parse, and OSituacion0 must be checked. Each failure
            ' shows its own message, and Word is not started.
            If Situacion_colegiado = "Residente" Or Situacion_colegiado = "No Residente" Or Situacion_colegiado = "Sociedad" Then

                If IsDate(cFechaPrimeraColegiacion.Text) Then
                    ' An implicit string-to-Date conversion under the current culture, the same
                    ' culture that IsDate used.
                    cFechaAlta = (cFechaPrimeraColegiacion.Text)


                    If OSituacion0.Checked Then

                        ' A late-bound COM object, so the members used below are resolved only at
                        ' run time.
                        WordApp = CreateObject("Word.Application")

                        Doc = WordApp.Documents.Add(fichero_plantilla)

                        Doc.Bookmarks("ccolegiadooficial").Range.Text = tcolegiado1.Text

                        Doc.Bookmarks("dni").Range.Text = MDngalvaTordo.Text
                        ' The escaped \d keeps "de" literal. For example, 5 March 2010 becomes "05
                        ' de marzo de 2010".
                        Doc.Bookmarks("fechaalta").Range.Text = (cFechaAlta.ToString("dd \de MMMM \de yyyy", CultureInfo.CreateSpecificCulture("es-ES")))
                        Doc.Bookmarks("hoy").Range.Text = G_FechaServidor_S_larga

                        ' The name and surnames are split out of the single full-name text in
                        ' tcolegiado2.
                        Nombre = funcionesAgentes.SacarNombre((tcolegiado2.Text))
                        Apellidos = funcionesAgentes.SacarApellidos((tcolegiado2.Text))

                        ' Osexo1 checked gives "Dña. ", otherwise "D. ", followed by the name, a
                        ' space and the surnames.
                        If Osexo1.Checked Then
                            Tratamiento = "Dña. "
                        Else
                            Tratamiento = "D. "
                        End If
                        Tratamiento = Tratamiento & Nombre & " " & Apellidos
                        Doc.Bookmarks("nombre").Range.Text = Tratamiento
                        Doc.Bookmarks("residente").Range.Text = Situacion_colegiado

                        ' The document is only shown. It is not saved or printed here, so saving
                        ' or printing is left to the user in Word.
                        WordApp.Visible = True

                    Else
                        MsgBox("¡¡¡El colegiado no está de ALTA!!!", MsgBoxStyle.Exclamation, "Certificado de colegiación")
                    End If

                Else
                    MsgBox("¡¡¡El colegiado no tiene una fecha de Primera Colegiación válida!!!", MsgBoxStyle.Exclamation, "Certificado de colegiación")
                End If
            Else
                MsgBox("¡¡¡No está Colegiado!!!", MsgBoxStyle.Exclamation, "Certificado de colegiación")
            End If

        Catch ex As Exception
            ' Word is closed before reporting. The message names the template copy for any failure
            ' inside the block.
            CerrarWord(WordApp)
            MsgBox("No puede abrirse el fichero: " & fichero_plantilla)
            AlmacenarERROR("Incidencia-64", ex.Message, "fcolegiados - ImprimirCertificadoColegiadoGR", False)
        End Try
    End Sub

End Class

' Handles the events of the single-window registration form: on load it fills the province, school
' and legal-form combos and resets the edit state, and while the user types, ticks or picks
' values, the handlers set the shared flag Sub_Modificacion, enable cmdGuardar and, once Cargando
' is False, move wsactualizar from "0" to "2". Clicking the town or postcode combos fills them on
' demand from PUEBLOS, filtered by the province or town already chosen, with the last filter
' cached so repeated clicks skip the query. Closing the form checks the same flag and can cancel
' the close if saving fails.
Partial Public Class Colg_VentanillaUnica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every activation, not only the first, so returning to the form always puts the caret
    ''' in vuNombre.
    ''' </summary>
    Private Sub Colg_VentanillaUnica_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        vuNombre.Focus()
    End Sub


    ''' <summary>
    ''' Only asks when something was edited. Answering Cancel in the dialog still lets the form
    ''' close without saving; answering OK keeps the form open only when Almacenar returns False.
    ''' </summary>
    Private Sub Colg_VentanillaUnica_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Sub_Modificacion Then
            If MsgBoxResult.Ok = MsgBox("Se produjo una modificación en la ficha actual" + vbCrLf + "¿Desea guardar cambios antes de salir?", MsgBoxStyle.OkCancel) Then
                If Not Almacenar() Then
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    Private Sub Colg_VentanillaUnica_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The fixed height is applied before the combos are filled, so the form opens at this size
        ' whatever the designer stored.
        Me.Height = 690
        'ajustamos las dimensiones de la pantalla de visualización
        '#############  GENERAL #############
        '############ COMBOS Generales, Estaticamente cargados ##########
        RellenarCombo("Select Provincia from PUEBLOS group by Provincia order by provincia", vuProvincia, "cn")
        vuFormaJuridica.Items.Add("SA")
        vuFormaJuridica.Items.Add("SL")


        ' Each of the eight school combos runs its own query, so every list is filled
        ' independently with the same rows ordered by nombrecodigo.
        RellenarCombo("Select nombrecodigo from Escuela_Universitaria order by nombrecodigo asc", cmbEscuela01, "cn")
        RellenarCombo("Select nombrecodigo from Escuela_Universitaria order by nombrecodigo asc", cmbEscuela02, "cn")
        RellenarCombo("Select nombrecodigo from Escuela_Universitaria order by nombrecodigo asc", cmbEscuela03, "cn")
        RellenarCombo("Select nombrecodigo from Escuela_Universitaria order by nombrecodigo asc", cmbEscuela04, "cn")
        RellenarCombo("Select nombrecodigo from Escuela_Universitaria order by nombrecodigo asc", cmbEscuela05, "cn")
        RellenarCombo("Select nombrecodigo from Escuela_Universitaria order by nombrecodigo asc", cmbEscuela06, "cn")
        RellenarCombo("Select nombrecodigo from Escuela_Universitaria order by nombrecodigo asc", cmbEscuela07, "cn")
        RellenarCombo("Select nombrecodigo from Escuela_Universitaria order by nombrecodigo asc", cmbEscuela08, "cn")

        ' Only the item list is built here; the text of wsactualizar is not set, so fwsactualizar
        ' is not triggered by these lines.
        wsactualizar.Items.Add("0")
        wsactualizar.Items.Add("1")
        wsactualizar.Items.Add("2")

        ' The flag is reset after the combos are filled, so any change handler fired while filling
        ' them does not leave the form marked as edited.
        cmdGuardar.Enabled = False
        Sub_Modificacion = False
        ToolTip1.SetToolTip(vucddatos_Telefono, "Datos Públicos en Ventanilla Única")
        ToolTip1.SetToolTip(vucddatos_Movil, "Datos Públicos en Ventanilla Única")
        ToolTip1.SetToolTip(vucddatos_Fax, "Datos Públicos en Ventanilla Única")
        ToolTip1.SetToolTip(vucddatos_Email, "Datos Públicos en Ventanilla Única")
        ToolTip1.SetToolTip(vucddatos_url, "Datos Públicos en Ventanilla Única")
        ' Cleared last: from here on, edits to a record whose wsactualizar is "0" switch it to
        ' "2".
        Cargando = False
    End Sub


    ''' <summary>
    ''' Every KeyPress that is not Enter, including Backspace, counts as an edit, even if the text
    ''' ends up unchanged.
    ''' </summary>
    Private Sub PulsarTecla_TextBox(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles vuActividad.KeyPress, vuAdministrador1.KeyPress, vuAdministrador1DNI.KeyPress, vuAdministrador2.KeyPress, vuAdministrador2DNI.KeyPress, vuEmail.KeyPress, vuTelefono1.KeyPress, vuFax.KeyPress, vuOrdenProtocolo.KeyPress, vuApellidos.KeyPress, vuNumRegMercantil.KeyPress, vuTelefono2.KeyPress, vuWeb.KeyPress, vuNombre.KeyPress, vuDomicilio.KeyPress, vuNotarioAutorizante.KeyPress, vuFechaEscritura.KeyPress, vuDuracionSociedad.KeyPress, vuReseniaEscritura.KeyPress, vufechaTitulacion1.KeyPress, vufechaTitulacion2.KeyPress, vufechaTitulacion3.KeyPress, vufechaTitulacion4.KeyPress, vufechaTitulacion8.KeyPress, vufechaTitulacion9.KeyPress, vufechaTitulacion5.KeyPress, vufechaTitulacion6.KeyPress, vufechaTitulacion7.KeyPress, cfechaFinTitulacion0.KeyPress, cfechaFinTitulacion1.KeyPress, cfechaFinTitulacion2.KeyPress, cfechaFinTitulacion3.KeyPress, Fecha_Alta_Activatie.KeyPress
        Dim tecla As Char = e.KeyChar
        ' Enter acts like Tab, moving focus to the next control; marking it handled keeps the
        ' keystroke from reaching the text box.
        If tecla = Chr(13) Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
            Sub_Modificacion = True
            cmdGuardar.Enabled = True
            If Not Cargando Then
                ' Only "0" is promoted; a record already at "1" or "2" keeps its value. This
                ' assignment also raises fwsactualizar.
                If wsactualizar.Text = "0" Then wsactualizar.Text = "2"
            End If
        End If

    End Sub

    Private Sub Entrar_TextBox(sender As Object, e As System.EventArgs) Handles vuActividad.Enter, vuAdministrador1.Enter, vuAdministrador1DNI.Enter, vuAdministrador2.Enter, vuAdministrador2DNI.Enter, vuEmail.Enter, vuTelefono1.Enter, vuFax.Enter, vuOrdenProtocolo.Enter, vuApellidos.Enter, vuNumRegMercantil.Enter, vuTelefono2.Enter, vuWeb.Enter, vuNombre.Enter, vuDomicilio.Enter, vuNotarioAutorizante.Enter, vuFechaEscritura.Enter, vuDuracionSociedad.Enter, vuReseniaEscritura.Enter, vufechaTitulacion1.Enter, vufechaTitulacion2.Enter, vufechaTitulacion3.Enter, vufechaTitulacion4.Enter, vufechaTitulacion8.Enter, vufechaTitulacion9.Enter, vufechaTitulacion5.Enter, vufechaTitulacion6.Enter, vufechaTitulacion7.Enter, cfechaFinTitulacion0.Enter, cfechaFinTitulacion1.Enter, cfechaFinTitulacion2.Enter, cfechaFinTitulacion3.Enter
        Dim Elemento As TextBox
        ' The assignment relies on every control listed in Handles being a TextBox; the focused
        ' box gets the shared highlight colour.
        Elemento = sender
        Elemento.BackColor = G_colorFondoTextBox
    End Sub

    Private Sub Salir_TextBox(sender As Object, e As System.EventArgs) Handles vuActividad.Leave, vuAdministrador1.Leave, vuAdministrador1DNI.Leave, vuAdministrador2.Leave, vuAdministrador2DNI.Leave, vuEmail.Leave, vuTelefono1.Leave, vuFax.Leave, vuOrdenProtocolo.Leave, vuApellidos.Leave, vuNumRegMercantil.Leave, vuTelefono2.Leave, vuWeb.Leave, vuNombre.Leave, vuDomicilio.Leave, vuNotarioAutorizante.Leave, vuFechaEscritura.Leave, vuDuracionSociedad.Leave, vuReseniaEscritura.Leave, vufechaTitulacion1.Leave, vufechaTitulacion2.Leave, vufechaTitulacion3.Leave, vufechaTitulacion4.Leave, vufechaTitulacion8.Leave, vufechaTitulacion9.Leave, vufechaTitulacion5.Leave, vufechaTitulacion6.Leave, vufechaTitulacion7.Leave, cfechaFinTitulacion0.Leave, cfechaFinTitulacion1.Leave, cfechaFinTitulacion2.Leave, cfechaFinTitulacion3.Leave, Fecha_Alta_Activatie.Leave
        Dim Elemento As TextBox
        Elemento = sender
        ' Restores the plain white background when focus leaves, undoing Entrar_TextBox.
        Elemento.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' TextChanged fires both for typing and for a selection from the list, so either counts as an
    ''' edit.
    ''' </summary>
    Private Sub CambioEnCombos(sender As Object, e As System.EventArgs) Handles vuFormaJuridica.TextChanged, vuCP.TextChanged, vuPoblacion.TextChanged, vuProvincia.TextChanged
        Sub_Modificacion = True
        cmdGuardar.Enabled = True
        If Not Cargando Then
            If wsactualizar.Text = "0" Then wsactualizar.Text = "2"
        End If
    End Sub

    Private Sub CambioCheckBox(sender As Object, e As System.EventArgs) Handles vuSociedadVolcarDatos.CheckedChanged, vuInformacionComercial.CheckedChanged, conActivatie.CheckedChanged, OvuAparejador.CheckedChanged, OvuArquitectoTecnico.CheckedChanged, OvuIngenieroEdificacion.CheckedChanged, OvuOtro.CheckedChanged, vucddatos_Email.CheckedChanged, vucddatos_Fax.CheckedChanged, vucddatos_Movil.CheckedChanged, vucddatos_Telefono.CheckedChanged, vucddatos_url.CheckedChanged, vuTitulacion1.CheckedChanged, vuTitulacion2.CheckedChanged, vuTitulacion3.CheckedChanged, vuTitulacion9.CheckedChanged, vuTitulacion8.CheckedChanged, vuTitulacion5.CheckedChanged, vuTitulacion4.CheckedChanged, vuTitulacion7.CheckedChanged, vuTitulacion6.CheckedChanged
        Sub_Modificacion = True
        cmdGuardar.Enabled = True
        If Not Cargando Then
            If wsactualizar.Text = "0" Then wsactualizar.Text = "2"
        End If
    End Sub


    ''' <summary>
    ''' Despite its name, this handles TextChanged for all eight school combos.
    ''' </summary>
    Private Sub cmbEscuela01_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbEscuela02.TextChanged, cmbEscuela03.TextChanged, cmbEscuela05.TextChanged, cmbEscuela06.TextChanged, cmbEscuela07.TextChanged, cmbEscuela01.TextChanged, cmbEscuela08.TextChanged, cmbEscuela04.TextChanged
        Sub_Modificacion = True
        cmdGuardar.Enabled = True
        If Not Cargando Then
            If wsactualizar.Text = "0" Then wsactualizar.Text = "2"
        End If
    End Sub

    ''' <summary>
    ''' Does not check Cargando, so any change to wsactualizar text, including one made by code,
    ''' marks the form as edited and enables saving.
    ''' </summary>
    Private Sub fwsactualizar(sender As Object, e As EventArgs) Handles wsactualizar.TextChanged
        Sub_Modificacion = True
        cmdGuardar.Enabled = True

    End Sub


    Private Sub ClickCP(sender As Object, e As MouseEventArgs) Handles vuCP.MouseDown
        Dim lectura As Boolean = True
        ' The postcode list depends on the town, so an empty town shows the warning instead of
        ' querying.
        If vuPoblacion.Text <> "" Then
            ' Sub_MunicipioenCombo caches the town the list was last built for; clicking again
            ' with the same town keeps the current items and lectura stays True.
            If Sub_MunicipioenCombo <> vuPoblacion.Text Then
                ' Single quotes are doubled so a town name containing an apostrophe still forms a
                ' valid SQL string literal. A False result from RellenarCombo shows the same
                ' warning as an empty town.
                lectura = RellenarCombo("Select CP from PUEBLOS WHERE poblacion='" & Replace(vuPoblacion.Text, "'", "''") & "' group by cp  order by cp", vuCP, "cn")
            End If
            Sub_MunicipioenCombo = vuPoblacion.Text
        Else
            lectura = False
        End If
        If Not lectura Then
            label.Text = "Debe indicar primero una Población"
            label.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Same on-demand pattern as ClickCP, one level up: the town list is filtered by the province
    ''' and cached in Sub_ProvinciaenCombo.
    ''' </summary>
    Private Sub ClickPoblacion(sender As Object, e As MouseEventArgs) Handles vuPoblacion.MouseDown
        Dim lectura As Boolean = True

        If vuProvincia.Text <> "" Then
            If Sub_ProvinciaenCombo <> vuProvincia.Text Then
                lectura = RellenarCombo("Select Poblacion from PUEBLOS WHERE Provincia='" & Replace(vuProvincia.Text, "'", "''") & "' group by Poblacion  order by Poblacion", vuPoblacion, "cn")
            End If
            Sub_ProvinciaenCombo = vuProvincia.Text
        Else
            lectura = False
        End If
        ' The message is shown both when no province is chosen and when RellenarCombo returns
        ' False.
        If Not lectura Then
            label.Text = "Debe indicar primero una Provincia"
            label.Visible = True
        End If
    End Sub


End Class

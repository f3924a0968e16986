' Loads one member's record from the colegiados table by its numeric key and copies its columns
' into the form's controls. MostrarColegiado reads the rows through the shared connection cn and
' records the key in Sub_ccolegiado. For each row it resizes the form and shows or hides the
' company panel according to the Sociedad flag. It then fills the personal, contact, qualification
' and school controls, writing a column only when it is not NULL. cn must already be open when the
' method is called. Any failure is shown in label and passed to AlmacenarERROR rather than raised
' to the caller.
Partial Public Class Colg_VentanillaUnica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' vccolegiado is the member key. The method returns nothing and works only through side
    ''' effects on the form's controls and on Sub_ccolegiado.
    ''' </summary>
    Sub MostrarColegiado(ByVal vccolegiado As Long)
        Dim cSql As String = "Select * from colegiados where ccolegiado="
        Dim Sociedad As Boolean

        ' Because the key is a Long, the concatenation adds only its decimal digits and an
        ' optional minus sign. For example, 1234 gives "Select * from colegiados where
        ' ccolegiado=1234".
        cSql = cSql & vccolegiado
        ' The key is stored before the query runs. Sub_ccolegiado therefore holds the new value
        ' even if the query fails or finds no row, in which case the controls still show whatever
        ' they held before.
        Sub_ccolegiado = vccolegiado

        Dim dt As New DataTable
        Sociedad = False
        Try
            dt.TableName = "TablaLectura"

            ' ExecuteReader throws if cn is closed. That exception lands in the Catch below, so
            ' the caller sees only the message in label.
            Dim cmd As New SqlClient.SqlCommand(cSql, cn)
            ' Load copies every matching row into dt. The loop below fills the form once per row,
            ' so with several rows the last one decides what is shown, and with none the form is
            ' left untouched.
            dt.Load(cmd.ExecuteReader)
            For Each row As DataRow In dt.Rows
                ' Converting the cell to Boolean throws if Sociedad is NULL. The Catch then
                ' handles it before any control has been cleared for this row.
                Sociedad = row("Sociedad")
                ' The company fields are reset before the branch so that both layouts start from
                ' empty. Only the firm branch refills them, which means an individual never keeps
                ' a previous firm's data in the hidden panel.
                vuSociedadVolcarDatos.Checked = False
                vuFormaJuridica.Text = ""
                vuNumRegMercantil.Text = ""
                vuFechaEscritura.Text = ""
                vuReseniaEscritura.Text = ""
                vuOrdenProtocolo.Text = ""
                vuNotarioAutorizante.Text = ""
                vuDuracionSociedad.Text = ""
                vuActividad.Text = ""
                vuAdministrador1.Text = ""
                vuAdministrador1DNI.Text = ""
                vuAdministrador2.Text = ""
                vuAdministrador2DNI.Text = ""
                If Sociedad = True Then
                    ' Firm layout widens the form to 1200 and puts the buttons 125 pixels from the
                    ' right edge (1200 - 1075). The company panel is placed at left 650, to the
                    ' right of the individual fields.
                    Me.Width = 1200
                    cmdGuardar.Left = 1075
                    cmdGuardar.Top = 10
                    cmdSalir.Left = 1075
                    cmdSalir.Top = 114
                    panelSociedad.Visible = True
                    panelSociedad.Top = 0
                    panelSociedad.Left = 650
                    ' In this block a NULL column leaves the control as cleared above, so nothing
                    ' carries over from the previous member.
                    If Not IsDBNull(row("vuSociedadVolcarDatos")) Then vuSociedadVolcarDatos.Checked = row("vuSociedadVolcarDatos")

                    If Not IsDBNull(row("vuFormaJuridica")) Then
                        vuFormaJuridica.Text = row("vuFormaJuridica")
                    End If
                    If Not IsDBNull(row("vuNumRegMercantil")) Then
                        vuNumRegMercantil.Text = row("vuNumRegMercantil")
                    End If
                    If Not IsDBNull(row("vuFechaEscritura")) Then
                        vuFechaEscritura.Text = row("vuFechaEscritura")
                    End If
                    If Not IsDBNull(row("vuReseniaEscritura")) Then
                        vuReseniaEscritura.Text = row("vuReseniaEscritura")
                    End If
                    If Not IsDBNull(row("vuOrdenProtocolo")) Then
                        vuOrdenProtocolo.Text = row("vuOrdenProtocolo")
                    End If
                    If Not IsDBNull(row("vuNotarioAutorizante")) Then
                        vuNotarioAutorizante.Text = row("vuNotarioAutorizante")
                    End If
                    If Not IsDBNull(row("vuDuracionSociedad")) Then
                        vuDuracionSociedad.Text = row("vuDuracionSociedad")
                    End If
                    If Not IsDBNull(row("vuActividad")) Then
                        vuActividad.Text = row("vuActividad")
                    End If

                    If Not IsDBNull(row("vuAdministrador1")) Then
                        vuAdministrador1.Text = row("vuAdministrador1")
                    End If
                    If Not IsDBNull(row("vuAdministrador1DNI")) Then
                        vuAdministrador1DNI.Text = row("vuAdministrador1DNI")
                    End If
                    If Not IsDBNull(row("vuAdministrador2")) Then
                        vuAdministrador2.Text = row("vuAdministrador2")
                    End If
                    If Not IsDBNull(row("vuAdministrador2DNI")) Then
                        vuAdministrador2DNI.Text = row("vuAdministrador2DNI")
                    End If
                Else
                    ' Non-firm layout puts the buttons 120 pixels from the right edge (800 - 680).
                    ' The company fields, already cleared above, are only hidden.
                    Me.Width = 800
                    ' These positions mirror the firm layout, with Top values of 10 and 114 kept
                    ' the same so that only the horizontal placement changes.
                    cmdGuardar.Left = 680
                    cmdGuardar.Top = 10
                    cmdSalir.Left = 680
                    cmdSalir.Top = 114
                    panelSociedad.Visible = False
                End If

                ' From here on, fields are filled for both firms and individuals. Like the company
                ' fields, each one is cleared first and written only when its column is not NULL.
                lblNombreColegiado.Text = ""
                ' These check boxes are reset to unchecked, so a NULL column reads as not set
                ' rather than keeping the previous member's tick.
                conActivatie.Checked = False
                OvuAparejador.Checked = False
                OvuArquitectoTecnico.Checked = False
                OvuIngenieroEdificacion.Checked = False
                OvuOtro.Checked = False
                OvuOtraTitulacion.Text = ""
                cfechaFinTitulacion0.Text = ""
                cfechaFinTitulacion1.Text = ""
                cfechaFinTitulacion2.Text = ""
                cfechaFinTitulacion3.Text = ""
                vuNombre.Text = ""
                vuApellidos.Text = ""
                vuDomicilio.Text = ""
                vuPoblacion.Text = ""
                vuProvincia.Text = ""
                vuCP.Text = ""
                vuTelefono1.Text = ""
                vuTelefono2.Text = ""
                vuFax.Text = ""
                vuEmail.Text = ""
                vuWeb.Text = ""
                ' Nombre feeds the heading label, while vuNombre and vuApellidos below fill the
                ' editable name fields from separate columns.
                If Not IsDBNull(row("Nombre")) Then
                    lblNombreColegiado.Text = row("Nombre")
                End If
                If Not IsDBNull(row("conActivatie")) Then
                    conActivatie.Checked = row("conActivatie")
                End If
                If Not IsDBNull(row("vuAparejador")) Then
                    OvuAparejador.Checked = row("vuAparejador")
                End If
                If Not IsDBNull(row("vuArquitectoTecnico")) Then
                    OvuArquitectoTecnico.Checked = row("vuArquitectoTecnico")
                End If
                If Not IsDBNull(row("vuIngenieroEdificacion")) Then
                    OvuIngenieroEdificacion.Checked = row("vuIngenieroEdificacion")
                End If
                If Not IsDBNull(row("vuOtro")) Then
                    OvuOtro.Checked = row("vuOtro")
                End If
                If Not IsDBNull(row("vuOtraTitulacion")) Then
                    OvuOtraTitulacion.Text = row("vuOtraTitulacion")
                End If
                ' The four cfechaFinTitulacion fields are copied as text with whatever formatting
                ' the column value's conversion to String produces. No date parsing happens here.
                If Not IsDBNull(row("cfechaFinTitulacion0")) Then
                    cfechaFinTitulacion0.Text = row("cfechaFinTitulacion0")
                End If
                If Not IsDBNull(row("cfechaFinTitulacion1")) Then
                    cfechaFinTitulacion1.Text = row("cfechaFinTitulacion1")
                End If
                If Not IsDBNull(row("cfechaFinTitulacion2")) Then
                    cfechaFinTitulacion2.Text = row("cfechaFinTitulacion2")
                End If
                If Not IsDBNull(row("cfechaFinTitulacion3")) Then
                    cfechaFinTitulacion3.Text = row("cfechaFinTitulacion3")
                End If
                If Not IsDBNull(row("vuNombre")) Then
                    vuNombre.Text = row("vuNombre")
                End If
                If Not IsDBNull(row("vuApellidos")) Then
                    vuApellidos.Text = row("vuApellidos")
                End If
                If Not IsDBNull(row("vuDomicilio")) Then
                    vuDomicilio.Text = row("vuDomicilio")
                End If
                If Not IsDBNull(row("vuPoblacion")) Then
                    vuPoblacion.Text = row("vuPoblacion")
                End If
                If Not IsDBNull(row("vuProvincia")) Then
                    vuProvincia.Text = row("vuProvincia")
                End If
                If Not IsDBNull(row("vuCP")) Then
                    vuCP.Text = row("vuCP")
                End If
                If Not IsDBNull(row("vuTelefono1")) Then
                    vuTelefono1.Text = row("vuTelefono1")
                End If
                If Not IsDBNull(row("vuTelefono2")) Then
                    vuTelefono2.Text = row("vuTelefono2")
                End If
                If Not IsDBNull(row("vuFax")) Then
                    vuFax.Text = row("vuFax")
                End If
                If Not IsDBNull(row("vuEmail")) Then
                    vuEmail.Text = row("vuEmail")
                End If
                If Not IsDBNull(row("vuWeb")) Then
                    vuWeb.Text = row("vuWeb")
                End If

                ' Unlike the fields above, this box and the five vucddatos_ boxes below are not
                ' reset first. A NULL column therefore leaves the state from whatever was shown
                ' before.
                If Not IsDBNull(row("vuInformacionComercial")) Then
                    vuInformacionComercial.Checked = row("vuInformacionComercial")
                End If

                ' Each vucddatos_ column sets one check box with the same name, covering
                ' telephone, mobile, fax, email and web address.
                If Not IsDBNull(row("vucddatos_Telefono")) Then
                    vucddatos_Telefono.Checked = row("vucddatos_Telefono")
                End If
                If Not IsDBNull(row("vucddatos_Movil")) Then
                    vucddatos_Movil.Checked = row("vucddatos_Movil")
                End If
                If Not IsDBNull(row("vucddatos_Fax")) Then
                    vucddatos_Fax.Checked = row("vucddatos_Fax")
                End If
                If Not IsDBNull(row("vucddatos_Email")) Then
                    vucddatos_Email.Checked = row("vucddatos_Email")
                End If
                If Not IsDBNull(row("vucddatos_url")) Then
                    vucddatos_url.Checked = row("vucddatos_url")
                End If

                ' The box is reset, then set only when the column is non-NULL and converts to
                ' True. NULL and False both end unchecked. The column name here is lower-case
                ' "vutitulacion1", which still matches because DataRow looks up column names
                ' without regard to case when no two names differ only in case.
                vuTitulacion1.Checked = False
                If Not IsDBNull(row("vutitulacion1")) Then
                    If row("vutitulacion1") Then
                        vuTitulacion1.Checked = True
                    End If
                End If
                ' The same reset-then-set pattern repeats for vuTitulacion2 through vuTitulacion9,
                ' one column per check box.
                vuTitulacion2.Checked = False
                If Not IsDBNull(row("vuTitulacion2")) Then
                    If row("vuTitulacion2") Then
                        vuTitulacion2.Checked = True
                    End If
                End If
                vuTitulacion3.Checked = False
                If Not IsDBNull(row("vuTitulacion3")) Then
                    If row("vuTitulacion3") Then
                        vuTitulacion3.Checked = True
                    End If
                End If
                vuTitulacion4.Checked = False
                If Not IsDBNull(row("vuTitulacion4")) Then
                    If row("vuTitulacion4") Then
                        vuTitulacion4.Checked = True
                    End If
                End If
                vuTitulacion5.Checked = False
                If Not IsDBNull(row("vuTitulacion5")) Then
                    If row("vuTitulacion5") Then
                        vuTitulacion5.Checked = True
                    End If
                End If
                vuTitulacion6.Checked = False
                If Not IsDBNull(row("vuTitulacion6")) Then
                    If row("vuTitulacion6") Then
                        vuTitulacion6.Checked = True
                    End If
                End If
                vuTitulacion7.Checked = False
                If Not IsDBNull(row("vuTitulacion7")) Then
                    If row("vuTitulacion7") Then
                        vuTitulacion7.Checked = True
                    End If
                End If
                vuTitulacion8.Checked = False
                If Not IsDBNull(row("vuTitulacion8")) Then
                    If row("vuTitulacion8") Then
                        vuTitulacion8.Checked = True
                    End If
                End If
                vuTitulacion9.Checked = False
                If Not IsDBNull(row("vuTitulacion9")) Then
                    If row("vuTitulacion9") Then
                        vuTitulacion9.Checked = True
                    End If
                End If
                ' Each line clears the field and then copies the column only when it is non-NULL,
                ' which is the same rule as the blocks above written in a single line. The nine
                ' vufechaTitulacion fields pair by number with the nine vuTitulacion boxes.
                vufechaTitulacion1.Text = "" : If Not IsDBNull(row("vufechaTitulacion1")) Then vufechaTitulacion1.Text = row("vufechaTitulacion1")
                vufechaTitulacion2.Text = "" : If Not IsDBNull(row("vufechaTitulacion2")) Then vufechaTitulacion2.Text = row("vufechaTitulacion2")
                vufechaTitulacion3.Text = "" : If Not IsDBNull(row("vufechaTitulacion3")) Then vufechaTitulacion3.Text = row("vufechaTitulacion3")
                vufechaTitulacion4.Text = "" : If Not IsDBNull(row("vufechaTitulacion4")) Then vufechaTitulacion4.Text = row("vufechaTitulacion4")
                vufechaTitulacion5.Text = "" : If Not IsDBNull(row("vufechaTitulacion5")) Then vufechaTitulacion5.Text = row("vufechaTitulacion5")
                vufechaTitulacion6.Text = "" : If Not IsDBNull(row("vufechaTitulacion6")) Then vufechaTitulacion6.Text = row("vufechaTitulacion6")
                vufechaTitulacion7.Text = "" : If Not IsDBNull(row("vufechaTitulacion7")) Then vufechaTitulacion7.Text = row("vufechaTitulacion7")
                vufechaTitulacion8.Text = "" : If Not IsDBNull(row("vufechaTitulacion8")) Then vufechaTitulacion8.Text = row("vufechaTitulacion8")
                vufechaTitulacion9.Text = "" : If Not IsDBNull(row("vufechaTitulacion9")) Then vufechaTitulacion9.Text = row("vufechaTitulacion9")
                ' Setting Text on the combo boxes writes the stored school name directly, without
                ' looking it up in the list items.
                cmbEscuela01.Text = "" : If Not IsDBNull(row("Escuela01")) Then cmbEscuela01.Text = row("Escuela01")
                cmbEscuela02.Text = "" : If Not IsDBNull(row("Escuela02")) Then cmbEscuela02.Text = row("Escuela02")
                cmbEscuela03.Text = "" : If Not IsDBNull(row("Escuela03")) Then cmbEscuela03.Text = row("Escuela03")
                cmbEscuela04.Text = "" : If Not IsDBNull(row("Escuela04")) Then cmbEscuela04.Text = row("Escuela04")
                cmbEscuela05.Text = "" : If Not IsDBNull(row("Escuela05")) Then cmbEscuela05.Text = row("Escuela05")
                cmbEscuela06.Text = "" : If Not IsDBNull(row("Escuela06")) Then cmbEscuela06.Text = row("Escuela06")
                cmbEscuela07.Text = "" : If Not IsDBNull(row("Escuela07")) Then cmbEscuela07.Text = row("Escuela07")
                cmbEscuela08.Text = "" : If Not IsDBNull(row("Escuela08")) Then cmbEscuela08.Text = row("Escuela08")
                ' Fecha_Alta_Activatie is copied as text, the same way as the qualification dates.
                Fecha_Alta_Activatie.Text = "" : If Not IsDBNull(row("Fecha_Alta_Activatie")) Then Fecha_Alta_Activatie.Text = row("Fecha_Alta_Activatie")

                ' wsactualizar defaults to "1" and is replaced only by a numeric column value. For
                ' example, 0 gives "0", while NULL or "abc" fail IsNumeric and leave "1".
                wsactualizar.Text = "1"
                If IsNumeric(row("wsactualizar")) Then wsactualizar.Text = row("wsactualizar")

            Next
            ' Setting these to Nothing only drops the local references. Neither the reader nor the
            ' connection is closed here, so cn stays open for other methods.
            dt = Nothing
            cmd = Nothing
        Catch ex As Exception
            ' An exception midway through a row leaves the controls partly filled and the layout
            ' possibly already switched. The message is shown in label, which becomes visible.
            label.Text = ex.Message
            label.Visible = True
            ' The call passes the code "Incidencia-28", the message and a location string, so
            ' logged entries can be traced to this method. The final False is passed as it stands.
            AlmacenarERROR("Incidencia-28", ex.Message, "Colg_VentanillaUnica - MostrarColegiado", False)
        End Try

    End Sub

End Class

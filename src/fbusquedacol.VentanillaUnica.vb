' Menu handlers for the member search form that export and import member data. Listado_CEDE_DATOS
' fills a new Excel workbook through COM automation from a caller-supplied WHERE clause.
' ImportarXML_vu reads a member or company XML file, checks its NIF/CIF against existing records,
' and opens a pre-filled fcolegiados form as an MDI child. Another handler writes an
' "Nombre,E-mail" contacts text file, and the remaining items hand off to shared routines such as
' Vu_GenerarXML and imprimir_CSV_PlatfCompartida. Every query here runs on the shared connection
' cn, which these methods neither open nor close.
Imports System.Xml
Imports System.Data.OleDb

Partial Public Class fbusquedacol
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds an Excel sheet with a header row and one row per member matching the clause. Contact
    ''' fields are only written when the member's matching cpd flag is true. On any error it logs,
    ''' closes the Excel instance and shows a message.
    ''' </summary>
    Private Sub Listado_CEDE_DATOS(ByVal query As String)

        Dim sSql As String
        ' The argument is appended verbatim, so callers must pass the full clause including
        ' "where", as ResidentesDeAltaToolStripMenuItem_Click does.
        sSql = "Select * from colegiados " & query
        Dim colum As Integer
        colum = 0
        Dim letra As Object


        Dim Excel As Object = Nothing, Libro As Object = Nothing, Hoja As Object = Nothing

        Try

            ' Late-bound COM creation needs Excel installed; if it is missing, control goes
            ' straight to the Catch block.
            Excel = CreateObject("Excel.Application")
            Libro = Excel.Workbooks.Add()
            Hoja = Libro.ActiveSheet


            Dim dw As New DataTable
            Dim cmd As New SqlClient.SqlCommand(sSql, cn)

            ' Loading the reader into a DataTable pulls the whole result set before any cell is
            ' written.
            dw.Load(cmd.ExecuteReader)


            ' Row 1 holds the headers, so each data row is written at contador after the
            ' increment, starting at row 2.
            Dim contador As Integer = 1

            Hoja.Cells(contador, 1).Value = "Nº"
            Hoja.Cells(contador, 2).Value = "Apellidos,Nombre"
            Hoja.Cells(contador, 3).Value = "Dirección"
            Hoja.Cells(contador, 4).Value = "Telf/Email"
            Hoja.Cells(contador, 5).Value = "Titulación"

            Dim dr As DataRow
            For Each dr In dw.Rows
                contador = contador + 1
                'Recorremos el datatable obteniendo los campos
                Hoja.Cells(contador, 1).Value = dr.Item("ccolegiadooficial")
                Hoja.Cells(contador, 2).Value = dr.Item("Nombre")
                ' CBool on a DBNull flag throws, which sends the whole export to the Catch block
                ' rather than skipping the cell.
                If CBool(dr("cpdDireccion")) Then Hoja.Cells(contador, 3).Value = dr.Item("direccion")

                ' salto stays empty until a first item is added, so only later items get a line
                ' break. With cpdTO false and cpdTM and cpdemail true, the cell reads "Móvil: x",
                ' a new line, then the e-mail.
                Dim sContacto As String = "" : Dim salto As String = ""
                If CBool(dr("cpdTO")) Then sContacto = "Fijo: " & dr.Item("oficina") : salto = vbNewLine
                If CBool(dr("cpdTM")) Then sContacto = sContacto & salto & "Móvil: " & dr.Item("movil") : salto = vbNewLine
                If CBool(dr("cpdemail")) Then sContacto = sContacto & salto & dr.Item("e-mail") : salto = vbNewLine

                Hoja.Cells(contador, 4).Value = sContacto
                ' The title text comes from f_TitulacionColegiado, keyed by the internal
                ' ccolegiado rather than the official number shown in column 1.
                Hoja.Cells(contador, 5).Value = f_TitulacionColegiado(dr.Item("ccolegiado"), False)


            Next

            Dim letra1 As String
            letra1 = Mid("ABCDEFGHIJKLMNOPQRSTUVWXYZ", colum + 1, 1)
            If letra1 = "" Then letra1 = "Z"
            letra = Hoja.Range("A1", letra1 & "1")
            ' Columns are sized to their content only after every row is filled.
            Hoja.Cells.EntireColumn.AutoFit()


            ' The workbook is left open and visible for the user. Only the local references are
            ' dropped, and the Excel process is not closed.
            Excel.Visible = True
            Libro = Nothing

            Excel = Nothing

        Catch ex As Exception

            ' Err.Description is used here instead of ex.Message, and CerrarExcel receives
            ' whatever Excel reference exists at the point of failure.
            AlmacenarERROR("Incidencia-262", "Error generando Excel: " & Err.Description, "LlenarExcel", False)
            CerrarExcel(Excel)
            MsgBox("No se puede generar el informe en Excel")


        End Try
    End Sub


    Private Sub ResidentesDeAltaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResidentesDeAltaToolStripMenuItem.Click
        ' Lists members with situacion 'Alta' whose acreditado is 'Residente'.
        Listado_CEDE_DATOS("where situacion='Alta' and (acreditado = 'Residente')")
    End Sub

    Private Sub CedeDatosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CedeDatosToolStripMenuItem.Click

    End Sub

    Private Sub CrearFacturasDeCuotaColegialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrearFacturasDeCuotaColegialToolStripMenuItem.Click
        ' The cursor is reset only if Facturas_Cuotas_Colegiales returns normally.
        Me.Cursor = Cursors.WaitCursor
        Facturas_Cuotas_Colegiales(Me)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub AyudaComoCrearFacturasCuotaColegialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AyudaComoCrearFacturasCuotaColegialToolStripMenuItem.Click
        ' Opens the online help page with the system's default handler.
        Process.Start("http://ayuda.example/827-2/")
    End Sub

    Private Sub VentanillaÚnicaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Vu_GenerarXML(Me)
    End Sub

    Private Sub GenerarXMLVentanillaÚnicaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenerarXMLVentanillaÚnicaToolStripMenuItem.Click
        Vu_GenerarXML(Me)
    End Sub

    Private Sub ImportarAcreditadoDeVentanillaÚnicaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportarAcreditadoDeVentanillaÚnicaToolStripMenuItem.Click
        ImportarXML_vu()

    End Sub

    ''' <summary>
    ''' Mirrors the checkbox state onto every item of CheckedListBusqueda; with an empty list both
    ''' loops do nothing.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        Try
            If CheckBox1.Checked = True Then

                For ifila As Integer = 0 To CheckedListBusqueda.Items.Count - 1
                    CheckedListBusqueda.SetItemChecked(ifila, True)

                Next
            Else
                For ifila As Integer = 0 To CheckedListBusqueda.Items.Count - 1
                    CheckedListBusqueda.SetItemChecked(ifila, False)

                Next
            End If
        Catch ex As Exception

            AlmacenarERROR("Incidencia-211", ex.Message, "CheckBox1_CheckedChanged", False)

        End Try

    End Sub

    ''' <summary>
    ''' Path: pick file, detect person or company, check for duplicates by DNI, then fill and show
    ''' fcolegiados. Cancelling the dialog, cancelling a warning, or a file with neither root tag
    ''' ends without opening the form.
    ''' </summary>
    Private Sub ImportarXML_vu()

        Dim ficheroEntrada As New OpenFileDialog
        Dim direccionFichero As String
        Dim doc As New XmlDocument
        Dim esPersonaFisica As Boolean
        Dim NIF_CIF As String
        Dim NIF As String
        Dim BU_CIF_NUM_REG As String
        Dim fColegiado As fcolegiados = New fcolegiados
        esPersonaFisica = False
        NIF_CIF = "" : NIF = ""
        Dim mostrarDatos As Boolean = False
        Dim esNuevo As Boolean = False
        Dim cuentacontabledeudor As String = ""
        Dim cuentacontableacreedor As String = ""
        Try

            ficheroEntrada.Filter = "Archivos xml|*.xml"
            ficheroEntrada.Title = "Importar XML"
            ficheroEntrada.InitialDirectory = G_HistoricosDiscos

            If ficheroEntrada.ShowDialog() = Windows.Forms.DialogResult.OK Then

                doc.Load(ficheroEntrada.FileName)

                ' A "Colegiado" element selects the person path using <nif>. Otherwise a
                ' "Sociedad" element selects the company path using <cif>. If the tag is absent,
                ' Item(0) is Nothing and the resulting exception is caught below.
                If doc.GetElementsByTagName("Colegiado").Count > 0 Then
                    NIF_CIF = doc.GetElementsByTagName("nif").Item(0).InnerText
                    ' NIF is the identifier without its first character, e.g. "X1234567L" gives
                    ' "1234567L". Both forms are matched against DNI below.
                    NIF = Mid(NIF_CIF, 2, NIF_CIF.Length - 1)
                    esPersonaFisica = True
                ElseIf doc.GetElementsByTagName("Sociedad").Count > 0 Then
                    NIF_CIF = doc.GetElementsByTagName("cif").Item(0).InnerText
                    NIF = Mid(NIF_CIF, 2, NIF_CIF.Length - 1)
                    esPersonaFisica = False
                End If



                Dim confirmArchivoXML As Boolean = False

                If Not NIF_CIF = "" Then

                    ' Single quotes are doubled because the values are embedded in the SQL
                    ' literal. A match among 'Residente'/'No Residente' records only warns. OK
                    ' continues to the next check, and Cancel leaves the method.
                    If LanzarSQL_Long("SELECT COUNT(DNI) from Colegiados WHERE (ACREDITADO='Residente' or ACREDITADO='No Residente' ) and  (DNI='" & Replace(NIF_CIF, "'", "''") & "' OR DNI='" & Replace(NIF, "'", "''") & "')", "cn") > 0 Then

                        If MsgBoxResult.Ok = MsgBox("El actual acreditado ya está dado de alta en el sistema como COLEGIADO " & vbNewLine & "Si desea dar de alta además como Acreditado pulse ACEPTAR", MsgBoxStyle.OkCancel, "ADVERTENCIA") Then
                            mostrarDatos = True

                        Else
                            Exit Sub

                        End If

                    End If

                    ' A match with any other acreditado value is treated as an update of that
                    ' record when the user confirms.
                    If LanzarSQL_Long("SELECT COUNT(DNI) from Colegiados WHERE ACREDITADO<>'Residente' and ACREDITADO<>'No Residente'   and (DNI='" & Replace(NIF_CIF, "'", "''") & "' OR DNI='" & Replace(NIF, "'", "''") & "')", "cn") > 0 Then
                        If MsgBox("YA EXISTE UN ACREDITADO CON ESTE MISMO NIF/CIF" & vbNewLine & "Si desea actualizar pulse ACEPTAR" & vbNewLine & "En caso contrario pulse CANCELAR para salir", MsgBoxStyle.OkCancel, "ADVERTENCIA") = MsgBoxResult.Ok Then
                            Dim cmd As New SqlClient.SqlCommand
                            Dim dw1 As New DataTable
                            Dim sSql As String


                            ' The same filter is repeated with parameters to fetch the record's
                            ' ids and ledger accounts.
                            sSql = "Select ccolegiado,ccolegiadoOficial,cuentacontabledeudor,cuentacontableacreedor from Colegiados WHERE ACREDITADO<>'Residente' and ACREDITADO<>'No Residente'   and (DNI=@nifcif OR DNI=@nif)"
                            cmd = New SqlClient.SqlCommand(sSql, cn)
                            cmd.Parameters.AddWithValue("@nifcif", NIF_CIF)
                            cmd.Parameters.AddWithValue("@nif", NIF)

                            dw1.Load(cmd.ExecuteReader)

                            ' When several rows match, each one overwrites the form fields, so the
                            ' last row's ids win. The account strings are only replaced by
                            ' non-null values.
                            For Each dr As DataRow In dw1.Rows


                                If Not IsDBNull(dr("cuentacontabledeudor")) Then
                                    cuentacontabledeudor = CStr(dr("cuentacontabledeudor"))
                                End If
                                If Not IsDBNull(dr("cuentacontableacreedor")) Then
                                    cuentacontableacreedor = CStr(dr("cuentacontableacreedor"))
                                End If

                                fColegiado.tcolegiado1.Text = CStr(dr("ccolegiadoOficial"))
                                fColegiado.tcolegiado0.Text = CStr(dr("ccolegiado"))
                            Next
                            dw1 = Nothing : cmd = Nothing

                            esNuevo = True
                            ' The search form is hidden while editing; the Catch block makes it
                            ' visible again if the import fails.
                            Me.Visible = False
                            confirmArchivoXML = True
                        Else
                            confirmArchivoXML = False
                        End If
                    Else

                        ' No conflicting acreditado exists, so the import goes ahead as a new
                        ' record.
                        confirmArchivoXML = True
                    End If
                Else
                    confirmArchivoXML = False
                End If


                If confirmArchivoXML Then

                    If esNuevo Then
                        ' This must be set before ImpColegiado/ImpSociedad run, together with the
                        ' other form flags below.
                        fColegiado.EsNUEVO = False
                    Else
                        fColegiado.EsNUEVO = True
                    End If
                    fColegiado.MdiParent = FORM_PRINCIPAL
                    fColegiado.MDngalvaTordo.Text = txtAnadir.Text
                    fColegiado.importXml = True
                    fColegiado.PanelFechaNacimiento.Visible = True
                    fColegiado.PanelSociedad.Visible = False
                    fColegiado.cmdVentanillaUnica.Enabled = False
                    ' The controls are enabled before the XML data is loaded and the save button
                    ' is switched on.
                    fColegiado.HabilitarTodoslosControles()
                    fColegiado.btn_guardar.Enabled = True

                    ' Person files go through ImpColegiado and company files through ImpSociedad.
                    ' Both receive the account strings, which are empty on the new-record path.
                    If esPersonaFisica Then
                        fColegiado.ImpColegiado(doc, cuentacontabledeudor, cuentacontableacreedor)
                        fColegiado.Show()
                    Else
                        fColegiado.ImpSociedad(doc, cuentacontabledeudor, cuentacontableacreedor)
                        fColegiado.Show()
                    End If


                Else
                    fColegiado = Nothing
                End If


            End If

        Catch ex As Exception

            AlmacenarERROR("Incidencia-281", ex.Message, "ImportarXML_vu", False)
            Me.Visible = True
            MsgBox("No se puede importar el fichero XML", MsgBoxStyle.Critical)

        End Try

    End Sub

    Private Sub ComunicarDatosVentanillaÚnicaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComunicarDatosVentanillaÚnicaToolStripMenuItem.Click
        F_VU_ClienteWSManual(Me)
    End Sub

    Private Sub AyudaComunicaciónONLINEToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AyudaComunicaciónONLINEToolStripMenuItem.Click
        Process.Start("http://ayuda.example/a01-01-08-ventanilla-unica/")
    End Sub

    Private Sub PREMAATToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PREMAATToolStripMenuItem.Click
    End Sub

    Private Sub ColegiadosGenerarCSVOutlookToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColegiadosGenerarCSVOutlookToolStripMenuItem.Click
        Dim cmd As New SqlClient.SqlCommand
        Dim dw1 As New DataTable
        ' The file is written into G_PathBDDhistorico and overwritten on each run.
        Dim fich As String = G_PathBDDhistorico & "contactos.txt"
        Dim texto As String
        Dim sSql As String = "Select ccolegiadooficial, NOMBRE, [E-MAIL] as email FROM COLEGIADOS WHERE (ACREDITADO='Residente' or ACREDITADO='No Residente') and situacion='Alta'  order by nombre"
        Try

            ' Output mode creates or truncates the file, so the header is always the first line.
            ' Each data line then reopens handle 3 in Append mode.
            FileOpen(3, fich, OpenMode.Output)
            PrintLine(3, "Nombre,E-mail")
            FileClose(3)


            cmd = New SqlClient.SqlCommand(sSql, cn)

            dw1.Load(cmd.ExecuteReader)


            For Each dr2 As DataRow In dw1.Rows
                ' Members with a null or empty e-mail are skipped.
                If Not IsDBNull(dr2("email")) AndAlso Len(dr2("email")) > 0 Then

                    FileOpen(3, fich, OpenMode.Append)
                    ' Commas are removed from the name so the line keeps exactly two fields, e.g.
                    ' "Pérez, Ana" becomes "Pérez Ana".
                    texto = Replace(CStr(dr2("nombre")), ",", "")
                    PrintLine(3, dr2("ccolegiadooficial") & " - " & texto & "," & dr2("email"))
                    FileClose(3)

                End If


            Next

            dw1 = Nothing : cmd = Nothing
            ' Opens the finished file with its associated application.
            Process.Start(fich)
        Catch ex As Exception

            AlmacenarERROR("Incidencia-383", ex.Message, "colegiados - email csv", False)
            MsgBox("Ocurrión una Incidencia-383 al generar el disco", MsgBoxStyle.Critical)
        End Try


    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub ImportaciónMasivaTodosLosColegiadosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportaciónMasivaTodosLosColegiadosToolStripMenuItem.Click
        ' The clause has no "where" keyword and is handed unchanged to
        ' imprimir_CSV_PlatfCompartida.
        Dim Mquery As String = " Situacion='Alta' and (acreditado='NO RESIDENTE' or acreditado='RESIDENTE') "
        Dim msgresp As MsgBoxResult = MsgBox("Se generará un CSV con la información de:" & vbNewLine & "TODOS los colegiados Residentes, No Residentes" & vbNewLine & "- Que actualmente estén de ALTA" & vbNewLine & "- El teléfono de comunicación será el del campo MOVIL", MsgBoxStyle.OkCancel, "Volcado Plataforma Compartida")
        If msgresp = MsgBoxResult.Ok Then
            Me.Cursor = Cursors.WaitCursor
            imprimir_CSV_PlatfCompartida(Mquery)
        End If
        ' The cursor is reset on both branches, including when the user cancels.
        Me.Cursor = Cursors.Default
    End Sub
End Class

' Fills an already-copied Word template with an official letter telling a town council that one or
' more members have taken on the technical direction of a works. The text is built from form
' controls, the members grid (firms expand to their members) and the owners grid, and is then
' written into the bookmarks Titulo, Codigos, Texto, Pie1 and Pie2. Every query runs on the
' form-level connection `cn`, which must already be open. Two menu handlers are also here: one
' prepares the case's "otros" folder, copies the "cat.docx" template into it and hands the copy to
' a printing routine, and the other delegates to `CD_CARATULA`.
Imports System.Data.SqlClient

Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Opens the file at `rutafichero` in a new Word instance, fills its bookmarks, saves it and
    ''' leaves Word visible for the user. Any exception closes Word, shows a message and is logged,
    ''' so callers get no error back.
    ''' </summary>
    Private Sub OficioNotificacionTE(ByVal rutafichero As String)

        Dim cmd As SqlCommand
        Dim tb As DataTable
        ' Declared outside the Try so the Catch block can pass it to `CerrarWord`. It stays
        ' Nothing if `CreateObject` fails.
        Dim App As Object = Nothing

        Try
            cmd = New SqlClient.SqlCommand
            tb = New DataTable
            ' Accumulates one paragraph per member (identity line, then incompatibility line),
            ' each ending in a line break, and is inserted whole into the letter body.
            Dim strColegiados As String = ""
            Dim Doc1 As Object
            App = CreateObject("Word.Application")

            Doc1 = App.Documents.Open(rutafichero)

            Dim RefExpte As String = ""
            Dim colegiado1 As String = ""
            Dim colegiado2 As String = ""

            Dim Propiedad As String = ""
            Dim PropiedadDomicilio As String = ""
            Dim PropiedadTelefono As String = ""
            Dim PropiedadLugar As String = ""
            Dim PropiedadPLocalidad As String = ""
            Dim PropiedadProvincia As String = ""
            Dim EncargoObra As String = ""
            Dim ObraDescripcion As String = ""
            Dim RegistroColegio As String = ""
            Dim CSV As String = ""
            Dim RelacionColegiado As String = ""
            Dim RepresentanteProp As String = ""
            Dim TextoInformativo As String = ""
            ' Holds the incompatibility line for the current member only. It is cleared after each
            ' member so one person's incompatibility never carries over to the next.
            Dim TextoColegiado As String = ""

            'INFORMATIVO DE INTERVENCION
            If Not CodExpediente.Text = "" Then RegistroColegio = "Nº Registro: " & L_codExpediente
            ' Each code line is only filled when its control has text. The registry and CSV lines
            ' test the control's text but print the `L_` variables instead.
            If Not CodVisado.Text = "" Then EncargoObra = "Nº Visado: " & CodVisado.Text
            If Not ccodigoCSV.Text = "" Then CSV = "Cód. CSV: " & L_ccodigoCEV

            If GridColegiados.Rows.Count > 0 Then
                'multgalvatordo
                For i = 1 To GridColegiados.Rows.Count
                    Dim esSociedad As String
                    ' The firm flag is looked up by the official number in cell 1, while the
                    ' queries below use cell 0 or the "cc_clave" cell as keys.
                    Dim cmdSociedad As New SqlClient.SqlCommand("SELECT Sociedad FROM COLEGIADOS WHERE ccolegiadooficial=@ccolegiadooficial", cn)
                    cmdSociedad.Parameters.AddWithValue("@ccolegiadooficial", Convert.ToString(GridColegiados.Rows(i - 1).Cells(1).Value))
                    esSociedad = Convert.ToString(cmdSociedad.ExecuteScalar())

                    ' ExecuteScalar returns Nothing when no row matches, and Convert.ToString
                    ' turns that into an empty string, which is treated here as not a firm.
                    If esSociedad <> "" AndAlso CBool(esSociedad) Then
                        ' A failure while expanding a firm is logged and skipped, so the loop
                        ' continues with the next grid row and the letter is still produced.
                        Try
                            Dim Colegiadosn As String
                            Colegiadosn = "Select ccolegiado, nombre, ccolegiadooficial, dni, direccion, poblacion, provincia, cp, incom_activo, incom_descripcion, incom_organismo from SOCIEDADCOLEGIADOS, COLEGIADOS WHERE CODCOLEGIADO=CCOLEGIADO AND CODSOCIEDAD=" & GridColegiados.Rows(i - 1).Cells(0).Value
                            Colegiadosn = "Select ccolegiado, nombre, ccolegiadooficial, dni, direccion, poblacion, provincia, cp, incom_activo, incom_descripcion, incom_organismo from colegiados, contratoscolegiados WHERE CC_CLAVE=@clave"
                            'importante en tabla sociedadcolegiados ponerle un campo que diga si va en visado o no por si se añade otro miembro del equipo y no va en visado.

                            Dim Colegiadosn_cc1, Colegiadosn_cc2, Colegiadosn_cc3, Colegiadosn_cc4, Colegiadosn_cc5 As String
                            Dim Colegiadosn_cc12345 As String
                            ' Each of the five clauses matches the member stored in one of the
                            ' contract's five member slots, but only when that slot's percentage
                            ' is above zero.
                            Colegiadosn_cc1 = Colegiadosn & "  AND CColegiado=cColegiado1  and cPorcentaje1>0 "
                            Colegiadosn_cc2 = Colegiadosn & "  AND CColegiado=cColegiado2  and cPorcentaje2>0 "
                            Colegiadosn_cc3 = Colegiadosn & "  AND CColegiado=cColegiado3  and cPorcentaje3>0 "
                            Colegiadosn_cc4 = Colegiadosn & "  AND CColegiado=cColegiado4  and cPorcentaje4>0 "
                            Colegiadosn_cc5 = Colegiadosn & "  AND CColegiado=cColegiado5  and cPorcentaje5>0 "
                            ' UNION merges the five results and removes duplicate rows. For
                            ' example, if slots 1 and 3 hold members with 60 and 40 and the rest
                            ' are 0, two member rows come back.
                            Colegiadosn_cc12345 = Colegiadosn_cc1 & " UNION " & Colegiadosn_cc2 & " UNION " & Colegiadosn_cc3 & " UNION " & Colegiadosn_cc4 & " UNION " & Colegiadosn_cc5

                            tb = New DataTable
                            cmd = New SqlClient.SqlCommand(Colegiadosn_cc12345, cn)
                            cmd.Parameters.AddWithValue("@clave", GridColegiados.Rows(i - 1).Cells("cc_clave").Value)
                            tb.Load(cmd.ExecuteReader)

                            For Each row As DataRow In tb.Rows
                                ' Firm members start with "- " and are written on the same line as
                                ' the previous text, whereas individual members below start with a
                                ' line break.
                                If Not IsDBNull(row("nombre")) Then colegiado1 = colegiado1 & "- " & Don_Colegiado(" WHERE ccolegiado=" & row("ccolegiado"), True)
                                If Not IsDBNull(row("CColegiadoOficial")) Then colegiado1 = colegiado1 & " (Nº. colegiado: " & row("CColegiadoOficial") & ")"
                                If Not IsDBNull(row("dni")) Then colegiado1 = colegiado1 & " con N.I.F. " & row("dni")
                                If Not IsDBNull(row("direccion")) Then colegiado1 = colegiado1 & " y domicilio en " & row("direccion")
                                If Not IsDBNull(row("poblacion")) Then colegiado1 = colegiado1 & " " & row("poblacion")
                                If Not IsDBNull(row("provincia")) Then colegiado1 = colegiado1 & " " & row("provincia")
                                If Not IsDBNull(row("cp")) Then colegiado1 = colegiado1 & " (C.P.: " & row("cp") & ")"
                                ' A null `Incom_Activo` counts as not incompatible. `AndAlso`
                                ' prevents the Boolean conversion from being attempted on a
                                ' DBNull.
                                Dim Incom_activo As Boolean = IIf(Not IsDBNull(row("Incom_Activo")) AndAlso row("Incom_Activo"), True, False)
                                If Incom_activo Then
                                    If Not IsDBNull(row("Incom_Organismo")) Then
                                        TextoColegiado = " - Presenta Incompatibilidad en los siguientes organismos: " & row("Incom_Organismo")
                                    Else
                                        TextoColegiado = " - Presenta Incompatibilidad."
                                    End If
                                End If
                                Dim TextoColegiado2 As String
                                ' When Incom_Activo is set but Incom_Organismo is null,
                                ' the incompatibility is stated without listing organisms.
                                If TextoColegiado <> "" Then
                                    TextoColegiado2 = TextoColegiado
                                Else
                                    TextoColegiado2 = " - Quien tiene presentada ante este Colegio Oficial declaración responsable de que No presta servicios para la Administración Pública, por lo que no está afecto por la Ley de Incompatibilidades de los Funcionarios Públicos."
                                End If
                                ' Example: a member with name, number and DNI but no
                                ' incompatibility produces their identity line, a line break, the
                                ' standard "No presta servicios" declaration and another line
                                ' break.
                                strColegiados = strColegiados & colegiado1 & vbCrLf & TextoColegiado2 & vbCrLf
                                colegiado1 = ""
                                TextoColegiado = ""
                            Next row
                            tb = Nothing
                            cmd = Nothing
                        Catch ex As Exception
                            AlmacenarERROR("Incidencia-253-2", ex.Message, "OFICIO AYTO - Sociedades", False)
                        End Try


                    Else
                        'colegiado normal
                        Dim sqln As String
                        ' Non-firm rows are looked up by the internal member code in cell 0 and
                        ' should return at most that member, formatted exactly like firm members.
                        sqln = "Select ccolegiado, nombre, ccolegiadooficial, dni, direccion, poblacion, provincia, cp, incom_activo, incom_descripcion, incom_organismo from COLEGIADOS WHERE CCOLEGIADO =@ccolegiado"

                        cmd = New SqlClient.SqlCommand(sqln, cn)
                        cmd.Parameters.AddWithValue("@ccolegiado", GridColegiados.Rows(i - 1).Cells(0).Value)
                        tb = New DataTable
                        tb.Load(cmd.ExecuteReader)

                        For Each row As DataRow In tb.Rows
                            If Not IsDBNull(row("nombre")) Then colegiado1 = colegiado1 & vbCrLf & Don_Colegiado(" WHERE ccolegiado=" & row("ccolegiado"), True)
                            If Not IsDBNull(row("CColegiadoOficial")) Then colegiado1 = colegiado1 & " (Nº. colegiado: " & row("CColegiadoOficial") & ")"
                            If Not IsDBNull(row("dni")) Then colegiado1 = colegiado1 & " con N.I.F. " & row("dni")
                            If Not IsDBNull(row("direccion")) Then colegiado1 = colegiado1 & " y domicilio en " & row("direccion")
                            If Not IsDBNull(row("poblacion")) Then colegiado1 = colegiado1 & " " & row("poblacion")
                            If Not IsDBNull(row("provincia")) Then colegiado1 = colegiado1 & " " & row("provincia")
                            If Not IsDBNull(row("cp")) Then colegiado1 = colegiado1 & " (C.P.: " & row("cp") & ")"
                            Dim Incom_activo As Boolean = IIf(Not IsDBNull(row("Incom_Activo")) AndAlso row("Incom_Activo"), True, False)
                            If Incom_activo Then
                                If Not IsDBNull(row("Incom_Organismo")) Then
                                    TextoColegiado = " - Presenta Incompatibilidad en los siguientes organismos: " & row("Incom_Organismo")
                                Else
                                    TextoColegiado = " - Presenta Incompatibilidad."
                                End If
                            End If
                            Dim TextoColegiado2 As String
                            If TextoColegiado <> "" Then
                                TextoColegiado2 = TextoColegiado
                            Else
                                TextoColegiado2 = " - Quien tiene presentada ante este Colegio Oficial declaración responsable de que No presta servicios para la Administración Pública, por lo que no está afecto por la Ley de Incompatibilidades de los Funcionarios Públicos."
                            End If
                            strColegiados = strColegiados & colegiado1 & vbCrLf & TextoColegiado2 & vbCrLf
                            colegiado1 = ""
                            TextoColegiado = ""
                        Next row
                        tb = Nothing
                        cmd = Nothing
                    End If
                Next

            End If

            ' All owner fields are single variables, so each row read overwrites the previous
            ' values. With several owners the letter shows the last one read, though a null field
            ' in a later row keeps the earlier owner's value.
            For i = 0 To GridPropietarios.RowCount - 1
                Dim sqln As String
                sqln = "Select Nombre, Direccion, CP, municipio, Provincia, nombre_representante from PROPIETARIOS WHERE codpropietario=@codpropietario"

                cmd = New SqlClient.SqlCommand(sqln, cn)
                cmd.Parameters.AddWithValue("@codpropietario", GridPropietarios.Rows(i).Cells("CODPROPIETARIO").Value)
                tb = New DataTable
                tb.Load(cmd.ExecuteReader)

                For Each row As DataRow In tb.Rows
                    ' If no representative is stored, this stays empty and the body line then
                    ' begins directly with " en representación de".
                    If Not IsDBNull(row("nombre_representante")) Then RepresentanteProp = row("nombre_representante")
                    If Not IsDBNull(row("Nombre")) Then PropiedadLugar = row("Nombre")
                    If Not IsDBNull(row("Direccion")) Then PropiedadDomicilio = "Domicilio.: " & row("Direccion")
                    ' Despite its name, `PropiedadTelefono` receives the postal code, which is
                    ' printed after "Población.:".
                    If Not IsDBNull(row("CP")) Then PropiedadTelefono = row("CP")
                    If Not IsDBNull(row("municipio")) Then PropiedadPLocalidad = Trim(row("municipio"))
                    ' Cleared for every owner row but not used later in this method.
                    TextoInformativo = ""
                    If Not IsDBNull(row("Provincia")) Then PropiedadProvincia = row("Provincia")
                Next row
                tb = Nothing
                cmd = Nothing
            Next

            ' Example: name "Comunidad X", address "C/ Mayor 1", CP 38001, municipio "La Laguna",
            ' provincia "Tenerife" gives three lines ending in "Población.: 38001 - La Laguna -
            ' Tenerife". Empty parts still leave their separators.
            Propiedad = PropiedadLugar & vbCrLf & PropiedadDomicilio & vbCrLf & "Población.: " & PropiedadTelefono & " - " & PropiedadPLocalidad & " - " & PropiedadProvincia

            ' Each address piece is appended only when its control has text, so missing parts drop
            ' out without leaving extra separators. The title is the first line.
            If Not ClaseTrabajo.Text = "" Then ObraDescripcion = "Título: " & ClaseTrabajo.Text
            If Not CnewVia.Text = "" Then ObraDescripcion = ObraDescripcion & vbCrLf & "Dirección: " & CnewVia.Text
            If Not CnewDireccion.Text = "" Then ObraDescripcion = ObraDescripcion & " " & CnewDireccion.Text
            If Not CnewNumero.Text = "" Then ObraDescripcion = ObraDescripcion & ", " & CnewNumero.Text
            If Not Municipio.Text = "" Then ObraDescripcion = ObraDescripcion & vbCrLf & "Localidad: " & Trim(Municipio.Text)
            If Not Provincia.Text = "" Then ObraDescripcion = ObraDescripcion & " - " & Trim(Provincia.Text)

            RefExpte = ""

            Dim DonAutorProyecto As String = ""
            ' The colon prefix is added only when an author is present, so the "Según proyecto
            ' del" line reads cleanly either way.
            If Not AutorArquitecto.Text = "" Then DonAutorProyecto = ": " & AutorArquitecto.Text
            'FIN INFORMATIVO DE INTERVENCION

            Doc1.Bookmarks.Item("Titulo").Range.Text = "OFICIO DE NOTIFICACIÓN" & vbCrLf & "DE ENCARGO DE" & vbCrLf & "DIRECTOR DE LA EJECUCIÓN DE LA OBRA"
            ' Empty code lines still contribute their line break, so the bookmark can contain
            ' blank lines.
            Doc1.Bookmarks.Item("Codigos").Range.Text = RegistroColegio & vbCrLf & EncargoObra & vbCrLf & CSV

            Dim Redaccion As String = ""

            ' For intervention types "11", "13" and "16" the body omits the project-author and
            ' project-visado lines. All other types include them.
            If L_TipoIntervencion = "11" Or L_TipoIntervencion = "13" Or L_TipoIntervencion = "16" Then
                Redaccion = "Por el presente comunicado a V.I. que:" & vbCrLf & strColegiados & vbCrLf & "Ha/n asumido y le/s ha sido contratado por:" & vbCrLf & RepresentanteProp & " en representación de " & Propiedad & vbCrLf & vbCrLf & "La dirección como Arquitecto Técnico de la siguiente Obra:" & vbCrLf & ObraDescripcion & vbCrLf & "Lo que comunico a V.I. a los efectos legales correspondientes."
            Else
                ' `RefAutor.Text` and `txtTexto1.Text` are inserted as they are, even when empty.
                Redaccion = "Por el presente comunicado a V.I. que:" & vbCrLf & strColegiados & vbCrLf & "Ha/n asumido y le/s ha sido contratado por:" & vbCrLf & RepresentanteProp & " en representación de " & Propiedad & vbCrLf & vbCrLf & "La dirección como Arquitecto Técnico de la siguiente Obra:" & vbCrLf & ObraDescripcion & vbCrLf & "Según proyecto del " & RefAutor.Text & DonAutorProyecto & vbCrLf & "Con Visado Proyecto Nº " & txtTexto1.Text & vbCrLf & "Lo que comunico a V.I. a los efectos legales correspondientes."
            End If

            ' Setting the bookmark range's text replaces whatever the template had at that
            ' bookmark with the composed body.
            Doc1.Bookmarks.Item("Texto").Range.Text = Redaccion

            ' `G_FechaServidor_S_larga` supplies the date, so the letter carries the server's date
            ' in long form.
            Doc1.Bookmarks.Item("Pie1").Range.Text = "En Sta. Cruz de Tenerife - Tenerife, " & G_FechaServidor_S_larga

            Doc1.Bookmarks.Item("Pie2").Range.Text = "ILMO. SR. ALCALDE PRESIDENTE DEL AYUNTAMIENTO DE " & cmbAyuntamiento.Text
            ' The document is saved before Word is shown, so what the user sees is already stored
            ' at the template copy's path.
            Doc1.SaveAs()
            ' On success Word is left open for the user to review or print. It is only closed by
            ' this method on failure.
            App.Visible = True

        Catch ex As Exception

            ' Any failure anywhere in the Try, not only opening the file, ends here with the same
            ' "cannot open" message. `App` may still be Nothing if Word could not be started.
            CerrarWord(App)
            MsgBox("No puede abrirse el fichero: " & rutafichero)
            AlmacenarERROR("Incidencia-319", ex.Message, "fContratos - OficioNotificacionTE", False)
        End Try

    End Sub


    ''' <summary>
    ''' Picks the cloud or desktop case folder depending on `EsDigital`, ensures its "otros"
    ''' subfolder exists, copies the "cat.docx" template there through `CopiaPlantillaDestino`, and
    ''' passes the returned path to `LO_ImprimirModeloCat`.
    ''' </summary>
    Private Sub CATCertificadoDeControlDeTrabajoProfesionalToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CATCertificadoDeControlDeTrabajoProfesionalToolStripMenuItem.Click

        Try
            Dim rutadir As String
            If EsDigital Then
                If L_RutaExpediente_Cloud <> "" Then
                    ' The folder is built by plain concatenation: base path, case-relative path,
                    ' then "\otros".
                    rutadir = L_RutaExpediente_Cloud_Base + L_RutaExpediente_Cloud & "\otros"
                    ' `Directory.CreateDirectory` also creates any missing parent folders. The
                    ' `Exists` check only skips that call when the folder is already there.
                    If Not IO.Directory.Exists(rutadir) Then IO.Directory.CreateDirectory(rutadir)
                End If
            Else
                If L_RutaExpediente_Desktop <> "" Then
                    rutadir = L_RutaExpediente_Desktop_Base + L_RutaExpediente_Desktop & "\otros"
                    If Not IO.Directory.Exists(rutadir) Then IO.Directory.CreateDirectory(rutadir)
                End If
            End If

            Dim Ruta As String = CopiaPlantillaDestino(G_PathReportsNET & "cat.docx", rutadir, "cat", "docx")
            LO_ImprimirModeloCat(Me, Ruta)

        Catch ex As Exception

            ' Errors from folder creation, copying or printing are logged without a message box,
            ' so the user sees nothing happen.
            AlmacenarERROR("Incidencia-323-1", ex.Message, "LO_imprimir CAT - contFunciones", False)
        End Try

    End Sub


    Private Sub CDCarátulaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CDCarátulaToolStripMenuItem.Click
        ' All work is delegated to `CD_CARATULA` with the form instance. There is no error
        ' handling at this level.
        CD_CARATULA(Me)

    End Sub



End Class

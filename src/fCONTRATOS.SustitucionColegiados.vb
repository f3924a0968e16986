' Fills a Word template with a notice that one or more colegiados take over a work from earlier
' ones, using Word through late-bound COM. The single function reads the earlier work's codes and
' colegiados from the database, the new colegiados from GridColegiados, the owners from
' GridPropietarios and the work details from form fields. It builds each text block in a local
' string and then writes those strings into the template's bookmarks. The recipient footer depends
' on the it argument. The form's open connection cn and its controls must be ready before the
' call.
Imports Newtonsoft.Json

Imports System.Deployment.Application

Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.Net.Mail

Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when every step up to the save succeeds; any exception in the outer block
    ''' leaves it False.
    ''' </summary>
    Private Function sustitucionColegiadosWORD(rutafichero As String, it As Integer) As Boolean
        Dim objApp As Object
        Dim objDoc As Object
        Dim fin As Boolean = False
        Dim objCommand As SqlClient.SqlCommand
        Dim objTable As DataTable

        Dim CsustituyeA As String
        Dim CCodVisado As String
        Dim CDon As String
        Dim ODon As String

        Dim CDon2 As String
        Dim CDon3 As String

        Dim CPoblacion As String
        Dim CZona As String

        Dim CCodigoCSV As String

        Dim CAutorProyecto As String

        Dim SCP As String

        Dim MCSucesor As String

        Dim ODireccion As String

        Dim COficial As String

        Dim Seguro As String
        Dim CSocio As String
        Dim fila As DataRow

        'Recogido del control de colegiados
        Dim Colegiado As String
        Dim Incompatible As String
        Dim Ayuntamiento As String
        Dim i As Integer
        Dim indice As Integer
        Dim registro As String


        Try


            '============================================================
            'CREACIÓN DEL DOCUMENTO A UTILIZAR
            '============================================================
            objTable = New DataTable

            ' CreateObject starts Word, so Word must be installed; objApp and objDoc stay
            ' late-bound Objects and every member call on them is resolved at run time.
            objApp = CreateObject("Word.Application")


            ' Opens the template at rutafichero in place; the bookmarks written below must exist
            ' in this file.
            objDoc = objApp.Documents.open(rutafichero)

            '' DATOS GENERALES
            '=============================
            CsustituyeA = txtObraAnterior.Text

            'Codigo de Visado

            Dim consulta As String


            ' Both codes come from the earlier work (txtObraAnterior), not the current one; single
            ' quotes are doubled so the text fits inside the SQL literal.
            CCodVisado = funcionesGenerales.LanzarSQL_String("select codvisado from contratos where codexpediente='" & Replace(txtObraAnterior.Text, "'", "''") & "'", "cn")
            CCodigoCSV = funcionesGenerales.LanzarSQL_String("select ccodigoCSV from contratos where codexpediente='" & Replace(txtObraAnterior.Text, "'", "''") & "'", "cn")

            ' A missing code, returned as "" or the text "NULL", becomes a run of spaces so the
            ' Codigos block still shows something in that column.
            If CCodVisado = "" Or CCodVisado = "NULL" Then
                CCodVisado = "            "
            End If
            If CCodigoCSV = "" Or CCodigoCSV = "NULL" Then
                CCodigoCSV = "             "
            End If

            ' Every text block starts empty, so a block that finds no data prints as blank instead
            ' of failing on an unset String.
            CDon = ""
            CDon2 = ""
            SCP = ""
            CPoblacion = ""
            CSocio = ""
            CZona = ""
            ODireccion = ""
            Ayuntamiento = ""
            MCSucesor = ""
            CAutorProyecto = ""
            Seguro = ""
            CDon3 = ""
            Colegiado = ""
            Incompatible = ""
            ODon = ""



            ' Selects the colegiados linked to the earlier expediente through CONTRATOSCOLEGIADOS,
            ' ordered by cc_clave, which sets their order in the notice.
            consulta = "SELECT COLEGIADOS.* FROM COLEGIADOS, CONTRATOSCOLEGIADOS, CONTRATOS WHERE codExpediente = @codExpediente and CONTRATOSCOLEGIADOS.CNContrato = NContrato and  ccolegiado = cccolegiado order by cc_clave"

            ' ExecuteReader needs cn to be open already; the function never opens or closes it.
            objCommand = New SqlClient.SqlCommand(consulta, cn)
            objCommand.Parameters.AddWithValue("@codExpediente", txtObraAnterior.Text)
            objTable.Load(objCommand.ExecuteReader())
            For Each fila In objTable.Rows
                ' Each earlier colegiado adds one run to CDon3; for example, with number 1234 and
                ' NIF 000X it gives "- <name> (Nº. colegiado: 1234) con N.I.F. 000X ...", and each
                ' null column simply drops its phrase.
                If Not IsDBNull(fila("nombre")) Then CDon3 = CDon3 & "- " & funcionesAgentes.Don_Colegiado(" WHERE ccolegiado=" & fila("ccolegiado"), True)
                If Not IsDBNull(fila("CColegiadoOficial")) Then CDon3 = CDon3 & " (Nº. colegiado: " & fila("CColegiadoOficial") & ")"
                If Not IsDBNull(fila("dni")) Then CDon3 = CDon3 & " con N.I.F. " & fila("dni")
                If Not IsDBNull(fila("direccion")) Then CDon3 = CDon3 & " y domicilio en " & fila("direccion")
                If Not IsDBNull(fila("poblacion")) Then CDon3 = CDon3 & " " & fila("poblacion")
                If Not IsDBNull(fila("provincia")) Then CDon3 = CDon3 & " " & fila("provincia")
                If Not IsDBNull(fila("cp")) Then CDon3 = CDon3 & " (C.P.: " & fila("cp") & ")"
            Next
            objTable = Nothing
            objCommand = Nothing

            'NUEVO ARQUITECTO SI PROCEDE
            If GridColegiados.Rows.Count > 0 Then
                ' indice runs from 1 to Count, so each row is read as Rows(indice - 1); Cells(1)
                ' holds the official number used for the society check and Cells(0) holds the key
                ' for the detail query.
                For indice = 1 To GridColegiados.Rows.Count
                    Dim sociedad As String = funcionesGenerales.LanzarSQL_String("SELECT Sociedad FROM COLEGIADOS WHERE ccolegiadooficial='" & Replace(GridColegiados.Rows(indice - 1).Cells(1).Value & "", "'", "''") & "'", "cn")
                    ' The returned text is converted implicitly to Boolean; "NULL" (no value or no
                    ' match) counts as no society. A society expands to one block per member row.
                    If sociedad <> "NULL" AndAlso sociedad Then
                        ' A failure while expanding a society is logged and the loop goes on with
                        ' the next grid row, so the document is still produced without that
                        ' society's members.
                        Try
                            ' Joins SOCIEDADCOLEGIADOS to COLEGIADOS to list every member of the
                            ' society whose code is in Cells(0).
                            consulta = "Select ccolegiado, nombre, ccolegiadooficial, dni, direccion, poblacion, provincia, cp, incom_activo, incom_descripcion, incom_organismo  from SOCIEDADCOLEGIADOS, COLEGIADOS WHERE CODCOLEGIADO=CCOLEGIADO AND CODSOCIEDAD=@codSociedad"
                            objCommand = New SqlClient.SqlCommand(consulta, cn)
                            objCommand.Parameters.AddWithValue("@codSociedad", GridColegiados.Rows(indice - 1).Cells(0).Value)
                            objTable = New DataTable
                            objTable.Load(objCommand.ExecuteReader())
                            For Each fila In objTable.Rows
                                If Not IsDBNull(fila("nombre")) Then Colegiado = Colegiado & funcionesAgentes.Don_Colegiado(" WHERE ccolegiado=" & fila("ccolegiado"), True)
                                If Not IsDBNull(fila("CColegiadoOficial")) Then Colegiado = Colegiado & " (Nº. colegiado: " & fila("CColegiadoOficial") & ")"
                                If Not IsDBNull(fila("dni")) Then Colegiado = Colegiado & " con N.I.F. " & fila("dni")
                                If Not IsDBNull(fila("direccion")) Then Colegiado = Colegiado & " y domicilio en " & fila("direccion")
                                If Not IsDBNull(fila("poblacion")) Then Colegiado = Colegiado & " " & fila("poblacion")
                                If Not IsDBNull(fila("provincia")) Then Colegiado = Colegiado & " " & fila("provincia")
                                If Not IsDBNull(fila("cp")) Then Colegiado = Colegiado & " (C.P.: " & fila("cp") & ")"

                                Incompatible = ""
                                ' Incom_Activo is converted to Boolean at run time; a null value
                                ' skips the check and counts as no incompatibility.
                                If Not IsDBNull(fila("Incom_Activo")) AndAlso fila("Incom_Activo") Then
                                    If Not IsDBNull(fila("Incom_Organismo")) Then Incompatible = " - Presenta Incompatibilidad en los siguientes organismos: " & fila("Incom_Organismo") Else Incompatible = " - Presenta Incompatibilidad."
                                End If
                                ' If Incom_Activo is set but Incom_Organismo is null, the
                                ' incompatibility is stated without listing organisms.
                                If Incompatible <> "" Then registro = Incompatible Else registro = " - Quien tiene presentada ante este Colegio Oficial declaración responsable de que No presta servicios para la Administración Pública, por lo que no está afecto por la Ley de Incompatibilidades de los Funcionarios Públicos."

                                ' Each member adds its identity line, a line break, its
                                ' incompatibility sentence and a blank line, so members appear as
                                ' separate paragraphs in CDon.
                                CDon = CDon & Colegiado & vbNewLine & registro & vbNewLine & vbNewLine
                                ' Colegiado is cleared after each row so the next member's text
                                ' does not repeat this one.
                                Colegiado = ""
                            Next
                            objTable = Nothing
                            objCommand = Nothing
                        Catch ex As Exception
                            funcionesGenerales.AlmacenarERROR("Incidencia-253-2", ex.Message, "OFICIO AYTO - Sociedades", False)
                        End Try
                    Else
                        ' Without a society, Cells(0) is taken as a single colegiado key and the
                        ' same text is built as for society members.
                        consulta = "Select ccolegiado,nombre, ccolegiadooficial, dni, direccion, poblacion, provincia, cp, incom_activo, incom_descripcion, incom_organismo  from COLEGIADOS WHERE CCOLEGIADO =@ccolegiado"
                        objCommand = New SqlClient.SqlCommand(consulta, cn)
                        objCommand.Parameters.AddWithValue("@ccolegiado", GridColegiados.Rows(indice - 1).Cells(0).Value)
                        objTable = New DataTable
                        objTable.Load(objCommand.ExecuteReader())
                        For Each fila In objTable.Rows
                            If Not IsDBNull(fila("nombre")) Then Colegiado = Colegiado & funcionesAgentes.Don_Colegiado(" WHERE ccolegiado=" & fila("ccolegiado"), True)
                            If Not IsDBNull(fila("CColegiadoOficial")) Then Colegiado = Colegiado & " (Nº. colegiado: " & fila("CColegiadoOficial") & ")"
                            If Not IsDBNull(fila("dni")) Then Colegiado = Colegiado & " con N.I.F. " & fila("dni")
                            If Not IsDBNull(fila("direccion")) Then Colegiado = Colegiado & " y domicilio en " & fila("direccion")
                            If Not IsDBNull(fila("poblacion")) Then Colegiado = Colegiado & " " & fila("poblacion")
                            If Not IsDBNull(fila("provincia")) Then Colegiado = Colegiado & " " & fila("provincia")
                            If Not IsDBNull(fila("cp")) Then Colegiado = Colegiado & " (C.P.: " & fila("cp") & ")"

                            Incompatible = ""
                            If Not IsDBNull(fila("Incom_Activo")) AndAlso fila("Incom_Activo") Then
                                If Not IsDBNull(fila("Incom_Organismo")) Then Incompatible = " - Presenta Incompatibilidad en los siguientes organismos: " & fila("Incom_Organismo") Else Incompatible = " - Presenta Incompatibilidad."
                            End If
                            If Incompatible <> "" Then registro = Incompatible Else registro = " - Quien tiene presentada ante este Colegio Oficial declaración responsable de que No presta servicios para la Administración Pública, por lo que no está afecto por la Ley de Incompatibilidades de los Funcionarios Públicos."

                            CDon = CDon & Colegiado & vbNewLine & registro & vbNewLine & vbNewLine
                            Colegiado = ""
                        Next
                        objTable = Nothing
                        objCommand = Nothing

                    End If

                Next
            End If


            'PROPIETARIOS
            For i = 0 To GridPropietarios.RowCount - 1
                ' Looks up each owner listed in the grid by its CODPROPIETARIO cell.
                consulta = "Select Nombre, Direccion, CP, municipio, Provincia from PROPIETARIOS WHERE codpropietario=@codPropietario"
                objCommand = New SqlClient.SqlCommand(consulta, cn)
                objCommand.Parameters.AddWithValue("@codPropietario", GridPropietarios.Rows(i).Cells("CODPROPIETARIO").Value)
                objTable = New DataTable
                objTable.Load(objCommand.ExecuteReader())
                For Each fila In objTable.Rows
                    ' Each row overwrites the owner fields instead of appending, so with several
                    ' owners ODon shows the last one's values; a later row with a null column
                    ' keeps the earlier row's value.
                    If Not IsDBNull(fila("Nombre")) Then CDon2 = fila("Nombre")
                    If Not IsDBNull(fila("Direccion")) Then ODireccion = "Domicilio.: " & fila("Direccion")
                    If Not IsDBNull(fila("CP")) Then SCP = fila("CP")
                    If Not IsDBNull(fila("municipio")) Then CPoblacion = fila("municipio")
                    ' The council lookup runs for every row, even when CP or municipio is null,
                    ' and matches on both values; a result of "NULL" is turned into an empty
                    ' string.
                    Ayuntamiento = funcionesGenerales.LanzarSQL_String("select Ayuntamiento from pueblos where CP ='" & Replace(fila("CP") & "", "'", "''") & "' and Poblacion = '" & Replace(fila("municipio") & "", "'", "''") & "'", "cn")
                    If Ayuntamiento = "NULL" Then Ayuntamiento = ""
                    If Not IsDBNull(fila("Provincia")) Then CZona = fila("Provincia")
                Next
                objTable = Nothing
                objCommand = Nothing
            Next

            ' For example, with CP 38001, town A, no council and province B, the last line reads
            ' "Población.: 38001 - A -  - B".
            ODon = CDon2 & vbNewLine & ODireccion & vbNewLine & "Población.: " & SCP & " - " & CPoblacion & " - " & Ayuntamiento & " - " & CZona

            'dATOS DE LA OBRA
            If ClaseTrabajo.Text <> "" Then MCSucesor = "Título: " & ClaseTrabajo.Text
            ' If ClaseTrabajo is empty, MCSucesor starts with a line break instead of "Título:",
            ' because each later part is appended to whatever is already there.
            If CnewVia.Text <> "" Then MCSucesor = MCSucesor & vbNewLine & "Dirección: " & CnewVia.Text
            If CnewDireccion.Text <> "" Then MCSucesor = MCSucesor & " " & CnewDireccion.Text
            If CnewPortal.Text <> "" Then MCSucesor = MCSucesor & ", " & CnewPortal.Text
            'NUEVO MUNICPIO
            If Municipio.Text <> "" Then MCSucesor = MCSucesor & vbNewLine & "Localidad: " & Municipio.Text

            If cmbAyuntamiento.Text <> "" Then MCSucesor = MCSucesor & " - " & cmbAyuntamiento.Text

            ' The author text begins with a line break, so the name follows "Según proyecto del
            ' Arquitecto" on its own line; without an author the phrase ends with nothing after
            ' it.
            If AutorArquitecto.Text <> "" Then CAutorProyecto = vbNewLine & AutorArquitecto.Text
            If RefAutor.Text <> "" Then CAutorProyecto = CAutorProyecto & " - " & RefAutor.Text


            '=============================================================================================
            ' Oficios Sustitucion de Colegiados
            '=============================================================================================

            '' TITULO
            objDoc.Bookmarks.Item("Titulo").Range.Text = ("SUSTITUCIÓN DEL COLEGIADO")


            ''  '' Codigo de control
            'TEXTO 1 y 2

            objDoc.Bookmarks.Item("Codigos").Range.Text = ("Expediente Original                                                Expediente Sustituido" & vbNewLine & "Nº Registro: " & CsustituyeA & "                                        Nº Registro: " & L_codExpediente & vbNewLine & "Nº Salida: " & CCodVisado & "                                            Nº Salida: " & CodVisado.Text & vbNewLine & "Cód. CSV: " & CCodigoCSV & "                                  Cod. CSV: " & L_ccodigoCEV)


            ''TEXTO 3
            objDoc.Bookmarks.Item("Texto").Range.Text =
                                ("Tengo el honor de comunicar que con esta fecha se hace CARGO el colegiado:" &
                                    vbNewLine & CDon &
                                    vbNewLine & "Por SUSTITUCIÓN del COLEGIADO/S:" &
                                    vbNewLine & CDon3 &
                                    vbNewLine & "De la siguiente OBRA: " &
                                    vbNewLine & ODon &
                                    vbNewLine & vbNewLine & MCSucesor &
                                    vbNewLine & "Según proyecto del Arquitecto" & CAutorProyecto &
                                    vbNewLine & "Con Vis. Nº " & txtTexto1.Text &
                                    vbNewLine & vbNewLine & "Lo que comunico a V.I. a los efectos legales correspondientes.")
            ' Bookmarks.Item raises an error if a named bookmark is missing from the template,
            ' which sends control to the Catch block.
            objDoc.Bookmarks.Item("Pie1").Range.Text = ("En Sta. Cruz de Tenerife - Tenerife, " & G_FechaServidor_S_larga)
            ' it picks the recipient of the notice; a value outside 1 to 5 leaves the Pie2
            ' bookmark untouched.
            Select Case it
                Case 1
                    objDoc.Bookmarks.Item("Pie2").Range.Text = ("ILMO. SR. ALCALDE PRESIDENTE DEL AYUNTAMIENTO DE " & cmbAyuntamiento.Text)
                Case 2
                    objDoc.Bookmarks.Item("Pie2").Range.Text = ("Sr./s " & AutorArquitecto.Text)
                Case 3
                    ' The author's profession in RefAutor picks the professional body; a value not
                    ' listed here also leaves Pie2 untouched.
                    Select Case RefAutor.Text
                        Case "Arquitecto"
                            objDoc.Bookmarks.Item("Pie2").Range.Text = ("COLEGIO OFICIAL DE ARQUITECTOS DE CANARIAS")
                        Case "Aparejador", "Ingeniero de Edificación"
                            objDoc.Bookmarks.Item("Pie2").Range.Text = ("COLEGIO OFICIAL DE APAREJADORES Y ARQUITECTOS TÉCNICOS DE SANTA CRUZ DE TENERIFE")
                        Case "Ingeniero", "Ingeniero de Caminos", "Ingeniero Industrial"
                            objDoc.Bookmarks.Item("Pie2").Range.Text = ("COLEGIO OFICIAL DE INGENIEROS DE CANARIAS")
                        Case "Otros"
                            ' Asks the user for the body, with a default already filled in; if the
                            ' dialog is cancelled, InputBox returns an empty string and Pie2 is
                            ' left blank.
                            COficial = InputBox("Colegio Oficial al que pertenece el autor del proyecto", "Colegio Oficial", "COLEGIO OFICIAL DE ARQUITECTOS DE CANARIAS")
                            objDoc.Bookmarks.Item("Pie2").Range.Text = (COficial)
                    End Select
                Case 4
                    objDoc.Bookmarks.Item("Pie2").Range.Text = ("MINISTERIO DE TRABAJO. INSPECCIÓN DE TRABAJO")
                Case 5
                    objDoc.Bookmarks.Item("Pie2").Range.Text = ("CONSEJERÍA DE EMPLEO Y ASUNTOS SOCIALES" & vbNewLine & "DIRECCIÓN GENERAL DE TRABAJO" & vbNewLine & "INSTITUTO CANARIO DE SEGURIDAD LABORAL")

            End Select

            ' SaveAs is called with no arguments; after that Word is made visible and left open
            ' with the document for the user, and on success neither is closed here.
            objDoc.SaveAs()
            objApp.Visible = True

            objTable = Nothing
            objCommand = Nothing
            fin = True


        Catch ex As Exception
            ' The error is shown and logged, the document is closed and Word is quit. The function
            ' then returns False.
            MsgBox(ex.Message)
            ' The log entry uses its own incident code, which tells it apart from the society
            ' error logged inside the loop.
            funcionesGenerales.AlmacenarERROR("Incidencia-338", ex.Message, "fContratos - SustitucionColegiadosWord", False)
            ' Either object may still be Nothing if the failure happened before Word started or
            ' before the file opened, so each is checked before the call.
            If objDoc IsNot Nothing Then objDoc.close()
            If objApp IsNot Nothing Then objApp.Quit()
        End Try

        ' fin is set to True only at the end of the Try block, so reaching it proves the template
        ' was filled and saved.
        Return fin

    End Function

End Class

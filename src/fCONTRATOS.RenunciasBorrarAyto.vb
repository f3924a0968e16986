' Builds Word letters from .docx templates and flags contracts that share a site with other
' contracts. Each letter method copies a template from G_PathReportsNET to a target path and opens
' the copy through Word automation. It then writes text into named bookmarks, taking values from
' the form's grids and text boxes and from colegiados rows read over the shared connection cn.
' Finally it saves, closes and quits Word. BuscarSimilitudes sets the colour of cmdEmplazamiento
' from a count of matching contracts, and the button handlers open the fRenuncias dialog or pass a
' fixed key to OFICIOS_ASTURIAS.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

#Region "Rutinas Privadas"

    ''' <summary>
    ''' Writes one letter for the member in grid row indice-1, so indice is 1-based: indice 2 reads
    ''' row 1 and produces "RenunciaColegiado2.docx" under rutafichero. Returns True unless a step
    ''' inside the Try fails.
    ''' </summary>
    Private Function ImprimirRenunciaColegiado_BORRAR(ByVal rutafichero As String, ByVal indice As Integer) As Boolean
        ImprimirRenunciaColegiado_BORRAR = True
        rutafichero = rutafichero & "RenunciaColegiado" & indice & ".docx"
        ' The copy runs before the Try, so a missing template or locked target raises to the
        ' caller instead of returning False.
        FileCopy(G_PathReportsNET & "RenunciaColegiado.docx", rutafichero)

        Dim SQL As String
        Dim da2 As System.Data.SqlClient.SqlCommand
        Dim T_Datos As New DataTable()

        Dim objWord
        Dim objDoc
        Dim nombrecompleto As String = ""
        Dim promotor As String
        Dim coma As String = ""
        Try

            objWord = CreateObject("Word.Application") ' Instanciamos el objeto
            objDoc = objWord.Documents.open(rutafichero)

            SQL = "SELECT direccion,CP,poblacion,provincia,sexo FROM colegiados where ccolegiado=@ccolegiado"

            da2 = New SqlClient.SqlCommand(SQL, cn)
            ' Cell 0 of the member row is the key looked up in colegiados.
            da2.Parameters.AddWithValue("@ccolegiado", Me.GridColegiados.Rows(indice - 1).Cells(0).Value)
            T_Datos = New DataTable
            T_Datos.Load(da2.ExecuteReader)
            T_Datos.TableName = "TABLALECTURA"

            ' With no matching row the loop body never runs, so nombrecompleto stays empty and the
            ' bookmark gets no name at all. The sexo comparison is case-insensitive through UCase:
            ' "hombre" gives " D. ", any other non-null value gives " Dña. ", and null adds no
            ' honorific.
            For Each row As DataRow In T_Datos.Rows
                If Not IsDBNull(row.Item("sexo")) Then
                    Select Case UCase(row.Item("sexo"))
                        Case "HOMBRE"
                            nombrecompleto = nombrecompleto + " D. "
                        Case Else
                            nombrecompleto = nombrecompleto + " Dña. "
                    End Select
                End If

                ' The cell 2 text goes through SacarNombre and SacarApellidos, and the two results
                ' are joined with one space.
                nombrecompleto = nombrecompleto & SacarNombre(Me.GridColegiados.Rows(indice - 1).Cells(2).Value) & " " & SacarApellidos(Me.GridColegiados.Rows(indice - 1).Cells(2).Value)

                If Not IsDBNull(row.Item("direccion")) Then
                    ' The address block puts direccion on its own line and CP, poblacion and ",
                    ' provincia" on the next, for example "D. <nombre> <apellidos>",
                    ' "<direccion>", "<CP> <poblacion>, <provincia>". Each null column is skipped.
                    nombrecompleto = nombrecompleto & vbCrLf & row.Item("direccion")
                End If
                If Not IsDBNull(row.Item("CP")) Then
                    nombrecompleto = nombrecompleto & vbCrLf & row.Item("CP")
                End If
                If Not IsDBNull(row.Item("poblacion")) Then
                    nombrecompleto = nombrecompleto & " " & row.Item("poblacion")
                End If
                If Not IsDBNull(row.Item("provincia")) Then
                    nombrecompleto = nombrecompleto & ", " & row.Item("provincia")
                End If

            Next

            T_Datos = Nothing
            da2 = Nothing

            ' Each bookmark name must exist in the template; otherwise Item throws and the catch
            ' path returns False.
            objDoc.Bookmarks.Item("direccioncolegiado").Range.Text = nombrecompleto
            objDoc.Bookmarks.Item("fechaanulado").Range.Text = FechaAnulado.Text
            ' The separators are fixed even when fields are blank, and Trim removes only outer
            ' spaces. With Via "C/", Direccion "Mayor", Numero "3" and the rest empty, the result
            ' is "C/ Mayor, 3 -  ", which is trimmed to "C/ Mayor, 3 -".
            Dim ubicacion = Me.CnewVia.Text & " " & Me.CnewDireccion.Text & ", " & Me.CnewNumero.Text & " " & Me.CnewPiso.Text & "-" & Me.CnewPuerta.Text & " " & Me.CnewPortal.Text & " " & Me.CnewEscalera.Text
            Dim ubixacion2 = " de " & Municipio.Text & ", " & Provincia.Text

            objDoc.Bookmarks.Item("emplazamiento").Range.Text = Me.ClaseTrabajo.Text & " en " & Trim(ubicacion) & ubixacion2

            ' Owner names come from cell 2 and are joined with " y ". coma only becomes " y "
            ' after the first name, so owners A, B and C give "A y B y C".
            If GridPropietarios.Rows.Count > 0 Then
                For i = 1 To GridPropietarios.Rows.Count Step 1
                    promotor = promotor & coma & GridPropietarios.Rows(i - 1).Cells(2).Value
                    coma = " y "
                Next
            End If

            objDoc.Bookmarks.Item("promotor").Range.Text = promotor
            objDoc.Bookmarks.Item("expediente").Range.Text = Me.CodExpediente.Text
            ' Save, close and quit run only on the success path; on any error the Word instance
            ' goes to CerrarWord instead.
            objDoc.SaveAs()
            objDoc.close()
            objWord.quit()

        Catch ex As Exception
            CerrarWord(objWord)
            ' The message always names the template, whatever step actually failed, while the real
            ' exception text goes to AlmacenarERROR.
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "RenunciaColegiado.docx")
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - ImprimirRenunciaColegiado", False)
            ImprimirRenunciaColegiado_BORRAR = False
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Same flow as the member letter, but a single RenunciaAyto.docx names every member in
    ''' GridColegiados, each with a professional title and an honorific.
    ''' </summary>
    Private Function ImprimirRenunciaAyto_BORRAR(ByVal rutafichero As String) As Boolean
        ImprimirRenunciaAyto_BORRAR = True

        rutafichero = rutafichero & "RenunciaAyto.docx"
        FileCopy(G_PathReportsNET & "RenunciaAyto.docx", rutafichero)

        Dim SQL As String
        Dim da2 As System.Data.SqlClient.SqlCommand
        Dim T_Datos As New DataTable()
        Dim objWord
        Dim objDoc
        Dim nombreaparejador As String = ""
        Dim nombrecompleto As String = ""
        Dim varaparejador As Boolean = False
        Dim coma As String = ""
        Dim promotor As String

        Try

            objWord = CreateObject("Word.Application") ' Instanciamos el objeto
            objDoc = objWord.Documents.open(rutafichero)
            ' Writes "Ayuntamiento de <Municipio>" on one line and "<CodPos> <Municipio>,
            ' <Provincia>" on the next.
            objDoc.Bookmarks.Item("direccionayto").Range.Text = "Ayuntamiento de " + Municipio.Text + vbCrLf + CodPos.Text + " " + Municipio.Text + ", " + Provincia.Text
            If Me.GridColegiados.Rows.Count > 0 Then
                For i = 1 To Me.GridColegiados.Rows.Count Step 1


                    SQL = "SELECT vuAparejador, vuArquitectoTecnico, vuIngenieroEdificacion, sexo FROM colegiados WHERE ccolegiado=@ccolegiado"

                    da2 = New SqlClient.SqlCommand(SQL, cn)
                    da2.Parameters.AddWithValue("@ccolegiado", Me.GridColegiados.Rows(i - 1).Cells(0).Value)
                    T_Datos = New DataTable
                    T_Datos.Load(da2.ExecuteReader)
                    T_Datos.TableName = "TABLALECTURA"
                    ' coma is empty for the first member and " y " afterwards, so the separator
                    ' comes before each later member's title.
                    nombrecompleto = nombrecompleto & coma

                    For Each row As DataRow In T_Datos.Rows
                        ' The title follows a fixed priority: vuAparejador, then
                        ' vuArquitectoTecnico, then vuIngenieroEdificacion. Once varaparejador is
                        ' set, later checks are skipped, null flags are ignored, and a member with
                        ' no true flag gets no title.
                        If Not IsDBNull(row.Item("vuAparejador")) Then
                            If row.Item("vuAparejador") Then
                                nombreaparejador = "Aparejador "
                                varaparejador = True
                            End If
                        End If
                        If varaparejador <> True Then
                            If Not IsDBNull(row.Item("vuArquitectoTecnico")) Then
                                If row.Item("vuArquitectoTecnico") Then
                                    nombreaparejador = "Arquitecto Técnico "
                                    varaparejador = True
                                End If
                            End If
                        End If
                        If varaparejador <> True Then
                            If Not IsDBNull(row.Item("vuIngenieroEdificacion")) Then
                                If row.Item("vuIngenieroEdificacion") Then
                                    nombreaparejador = "Ingeniero de Edificación "
                                    varaparejador = True
                                End If
                            End If
                        End If

                        If varaparejador = True Then
                            ' The " y " separator is emitted before each later member. Two
                            ' titled members give "Aparejador  D. X y Arquitecto Técnico  Dña. Y".
                            nombrecompleto = nombrecompleto & nombreaparejador
                            ' Resetting the flag stops the next member from reusing this title;
                            ' nombreaparejador keeps its old text, but it is appended only when
                            ' the flag is set again.
                            varaparejador = False
                        End If

                        If Not IsDBNull(row.Item("sexo")) Then
                            Select Case UCase(row.Item("sexo"))
                                Case "HOMBRE"
                                    nombrecompleto = nombrecompleto + " D. "
                                Case Else
                                    nombrecompleto = nombrecompleto + " Dña. "
                            End Select
                        End If
                    Next
                    T_Datos = Nothing
                    da2 = Nothing

                    ' The name is appended outside the row loop, so a member with no colegiados
                    ' row still gets a name, just with no title or honorific.
                    nombrecompleto = nombrecompleto & SacarNombre(Me.GridColegiados.Rows(i - 1).Cells(2).Value) & " " & SacarApellidos(Me.GridColegiados.Rows(i - 1).Cells(2).Value)
                    coma = " y "
                Next i
            End If

            objDoc.Bookmarks.Item("colegiado").Range.Text = nombrecompleto

            Dim ubicacion = Me.CnewVia.Text & " " & Me.CnewDireccion.Text & ", " & Me.CnewNumero.Text & " " & Me.CnewPiso.Text & "-" & Me.CnewPuerta.Text & " " & Me.CnewPortal.Text & " " & Me.CnewEscalera.Text
            Dim ubixacion2 = " de " & Municipio.Text & ", " & Provincia.Text

            objDoc.Bookmarks.Item("emplazamiento").Range.Text = Me.ClaseTrabajo.Text & " en " & Trim(ubicacion) & ubixacion2

            ' coma still holds " y " from the member loop, and without this reset the owner list
            ' would start with " y ".
            coma = ""

            If GridPropietarios.Rows.Count > 0 Then
                For i = 1 To GridPropietarios.Rows.Count Step 1
                    promotor = promotor & coma & GridPropietarios.Rows(i - 1).Cells(2).Value
                    coma = " y "
                Next
            End If

            objDoc.Bookmarks.Item("promotor").Range.Text = promotor
            objDoc.Bookmarks.Item("expediente").Range.Text = Me.CodExpediente.Text
            objDoc.SaveAs()
            objDoc.close()
            objWord.quit()

        Catch ex As Exception
            CerrarWord(objWord)
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "RenunciaAyto.docx")
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - ImprimirRenunciaAyto", False)
            ImprimirRenunciaAyto_BORRAR = False
            Exit Function
        End Try
    End Function
#End Region



    Private Sub Button1_Click_2(sender As Object, e As EventArgs) Handles Button1.Click
        subPanelMusaat()
    End Sub

    ''' <summary>
    ''' Opens fRenuncias as a modal dialog for the selected member's CColegiadoOficial value,
    ''' passing the current contract number and the connection name. Actualizar then runs once the
    ''' dialog closes.
    ''' </summary>
    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        Dim CCOLEGIADO As String

        ' Does nothing without a selected row, because CurrentRow is read directly.
        If GridColegiados.CurrentRow Is Nothing Then Exit Sub
        CCOLEGIADO = GridColegiados.Rows(GridColegiados.CurrentRow.Index).Cells.Item("CColegiadoOficial").Value
        Dim formulario As New fRenuncias
        formulario.CargarDatos(CCOLEGIADO, L_ncontrato, "cn")
        formulario.ShowDialog()
        Actualizar()
    End Sub

    ''' <summary>
    ''' Resets cmdEmplazamiento to blue, then turns it PaleVioletRed when other contracts share the
    ''' site. Street number and street text match as substrings, the postal code must match exactly,
    ''' and contracts with the same cCodigoObra are excluded.
    ''' </summary>
    Private Sub BuscarSimilitudes()
        Dim CadenaSQL As String = ""
        Dim CadenaSQLRefCat As String = ""
        Dim refcat As String
        Try
            cmdEmplazamiento.BackColor = Color.FromArgb(17, 109, 156)

            ' Counts distinct contracts, so a contract with several members, owners or
            ' statistics rows is counted once. Quotes in the typed
            ' values are doubled to keep them inside the SQL literals.
            CadenaSQL = " SELECT DISTINCT   ncontrato " & _
                        " FROM contratos " & _
                        " LEFT JOIN ContratosColegiados ON NContrato=CNContrato " & _
                        " left join contratadopor on ncontrato=CPorContrato  " & _
                        " left join  colegiados on ccolegiado= CCColegiado " & _
                        " left join  propietarios on CPorPropietario = CodPropietario " & _
                        " left join  ESTADISTICA on NCONTRATO = ENCONTRATO " & _
                        " WHERE (CONTRATOS.CnewNumero LIKE '%" & Replace(Me.CnewNumero.Text, "'", "''") & "%' AND CONTRATOS.CNEWDIRECCION LIKE '%" & Replace(Me.CnewDireccion.Text, "'", "''") & "%' AND CONTRATOS.CODPOS='" & Replace(Me.CodPos.Text, "'", "''") & "') and cCodigoObra<>'" & Replace(txtcodObra.Text, "'", "''") & "'"

            ' An empty result or the text "NULL" from LanzarSQL_String means there is no
            ' reference, so no cadastral clause is added.
            refcat = LanzarSQL_String("Select ref_catastral from estadistica where encontrato=" & L_ncontrato, "cn")
            If Not (refcat = "NULL" OrElse refcat = "") Then
                ' This clause is appended after the closing parenthesis, so it is OR-ed with the
                ' whole address condition and is not limited by the cCodigoObra exclusion. The
                ' current contract matches its own reference, which is why a count above one is
                ' needed to turn the button red in that case.
                CadenaSQLRefCat = " or ref_catastral like '%" & Replace(refcat, "'", "''") & "%' "
            End If

            ' The threshold is 0 without the cadastral clause and 1 with it. For example, if the
            ' clause is present and only the current contract matches, the count is 1, which is
            ' not above 1, so the button stays blue.
            If LanzarSQL_NumRegistros(CadenaSQL & CadenaSQLRefCat, "cn") > If(CadenaSQLRefCat = "", 0, 1) Then
                cmdEmplazamiento.BackColor = Color.PaleVioletRed
            End If

        Catch ex As Exception
            ' Errors are only logged, and the button keeps whatever colour was set before the
            ' failure.
            AlmacenarERROR("Incidencia-389", ex.Message, "fContratos - BuscarSimilitudes", False)
            Exit Sub
        End Try
    End Sub

    Private Sub cmbAyuntamiento_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAyuntamiento.SelectedIndexChanged

    End Sub

    Private Sub LegalizaciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LegalizaciónToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' Each of these menu handlers passes one fixed key to OFICIOS_ASTURIAS: "oficio_normal",
    ''' "oficio_ejecucion", "legalizacion" or "adecuacion".
    ''' </summary>
    Private Sub OficioNormalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OficioNormalToolStripMenuItem.Click
        OFICIOS_ASTURIAS("oficio_normal")
    End Sub

    Private Sub OficioEjecuciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OficioEjecuciónToolStripMenuItem.Click
        OFICIOS_ASTURIAS("oficio_ejecucion")
    End Sub

    Private Sub LegalizaciónToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles LegalizaciónToolStripMenuItem1.Click
        OFICIOS_ASTURIAS("legalizacion")
    End Sub

    Private Sub LegalizaciónYAdecuaciónTécnicaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LegalizaciónYAdecuaciónTécnicaToolStripMenuItem.Click
        OFICIOS_ASTURIAS("adecuacion")
    End Sub

End Class

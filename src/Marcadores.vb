' Fills a copy of a Word template with one record from the COLEGIADOS table and then shows the
' result in Word. Callers set the public field L_ccolegiado and then call AbrirWord with a
' template file name. AbrirWord copies that template from the marcadores folder to a temporary
' .docx and opens the copy through late-bound Word automation. It reads the matching rows over the
' shared connection cn and writes each non-null column into the bookmark that names it. An
' exception inside the Try is logged with AlmacenarERROR and shown to the user, and Word is quit
' without saving.
Partial Public Class Marcadores
    Inherits Form

    Public L_ccolegiado As Long

    ''' <summary>
    ''' archivo is a bare file name that is joined to the marcadores folder path, e.g. "carta.docx"
    ''' gives G_PathReportsNET &amp; "marcadores\carta.docx". The folder check and creation run
    ''' outside the Try, so an I/O error there goes back to the caller instead of reaching the catch
    ''' block.
    ''' </summary>
    Private Sub AbrirWord(ByVal archivo As String)

        ' archivo con plantilla 
        If Not System.IO.Directory.Exists(G_PathReportsNET & "marcadores\") Then
            System.IO.Directory.CreateDirectory(G_PathReportsNET & "marcadores\")
        End If

        ' Only "marcadores\" is appended, so this path is right only when G_PathReportsNET already
        ' ends with a path separator.
        Dim Archivo_docplantilla As String = G_PathReportsNET & "marcadores\" & archivo
        ' The returned path is where the copy goes. All bookmark writes land in that copy, so the
        ' template keeps its bookmarks for later runs.
        Dim archivoNuevo As String = NuevoFicheroTemporal("docx")
        Dim cmddr1 As New SqlClient.SqlCommand
        Dim dadr1 As New DataTable
        ' Declared outside the Try so the catch block can reach the Word instance and quit it. It
        ' stays Nothing if the failure happens before CreateObject returns, and the catch tests
        ' for that.
        Dim objword1 As Object = Nothing
        Try

            ' The copy is made before Word starts, so a missing template fails early and no Word
            ' instance is launched for it.
            Microsoft.VisualBasic.FileSystem.FileCopy(Archivo_docplantilla, archivoNuevo)

            ' CreateObject needs Word to be installed and registered. Every member call on
            ' objword1 and objdoc1 is late bound and resolved at run time, so a misspelt member
            ' fails only when it is reached. A Word instance started this way stays hidden until
            ' Visible is set after the save.
            objword1 = CreateObject("Word.Application")
            ' The document variable lives inside the Try, so the catch block cannot reach it and
            ' closes the whole application instead.
            Dim objdoc1 As Object = Nothing
            ' Opens the temporary copy rather than the template, so the later SaveAs writes to the
            ' copy.
            objdoc1 = objword1.Documents.open(archivoNuevo)

            ' Select * means every column the loop reads must exist in COLEGIADOS. Reading a
            ' column that is not in the result makes the DataRow indexer throw ArgumentException,
            ' which stops the fill partway and lands in the catch block.
            Dim sel1 As String = "Select * FROM COLEGIADOS WHERE CCOLEGIADO=@ccolegiado"
            ' cn must already be open, since ExecuteReader on a closed SqlConnection throws
            ' InvalidOperationException.
            cmddr1 = New SqlClient.SqlCommand(sel1, cn)
            ' AddWithValue infers the parameter type from the Long value. Because the key is bound
            ' as a parameter, the SQL text stays the same for every member.
            cmddr1.Parameters.AddWithValue("@ccolegiado", L_ccolegiado)
            ' All matching rows are buffered into the DataTable before any bookmark is written, so
            ' the loop works only from memory.
            dadr1.Load(cmddr1.ExecuteReader)

            Dim row4 As DataRow

            ' With no matching row the loop body never runs, and the copy is saved and shown with
            ' its template text unchanged. With several rows, each row repeats the same sequence
            ' of writes in turn.
            For Each row4 In dadr1.Rows
                ' Every block below follows the same rule. A DBNull column is skipped and the
                ' bookmark keeps its template text, and a bookmark missing from the template is
                ' skipped as well, so a template may use any subset of these fields. Where the
                ' bookmark name differs from the column name, the template must use the name
                ' passed to Exists.
                If Not IsDBNull(row4("CColegiadoOficial")) Then
                    ' Exists is tested first because Bookmarks.Item with an unknown name raises an
                    ' error, and that error would end the whole fill in the catch block.
                    If objdoc1.Bookmarks.Exists("codigo") = True Then
                        ' Setting Range.Text replaces whatever text the bookmark spans with the
                        ' column value.
                        objdoc1.Bookmarks.Item("codigo").Range.Text = row4("CColegiadoOficial")
                    End If
                End If

                If Not IsDBNull(row4("Acreditado")) Then
                    If objdoc1.Bookmarks.Exists("TipoColegiado") = True Then
                        objdoc1.Bookmarks.Item("TipoColegiado").Range.Text = row4("Acreditado")
                    End If
                End If

                ' Tratamiento is derived rather than copied. UCase makes the test
                ' case-insensitive, so "hombre" or "Hombre" gives "Don". Any other non-null value,
                ' including an empty string, gives "Doña".
                If Not IsDBNull(row4("Sexo")) Then
                    If objdoc1.Bookmarks.Exists("Tratamiento") = True Then
                        If UCase(row4("Sexo")) = "HOMBRE" Then
                            objdoc1.Bookmarks.Item("Tratamiento").Range.Text = "Don"
                        Else
                            objdoc1.Bookmarks.Item("Tratamiento").Range.Text = "Doña"
                        End If
                    End If
                End If

                If Not IsDBNull(row4("Nombre")) Then
                    If objdoc1.Bookmarks.Exists("Nombre") = True Then
                        objdoc1.Bookmarks.Item("Nombre").Range.Text = row4("Nombre")
                    End If
                End If

                If Not IsDBNull(row4("DNI")) Then
                    If objdoc1.Bookmarks.Exists("DNI") = True Then
                        objdoc1.Bookmarks.Item("DNI").Range.Text = row4("DNI")
                    End If
                End If

                If Not IsDBNull(row4("Direccion")) Then
                    If objdoc1.Bookmarks.Exists("Direccion") = True Then
                        objdoc1.Bookmarks.Item("Direccion").Range.Text = row4("Direccion")
                    End If
                End If

                If Not IsDBNull(row4("CP")) Then
                    If objdoc1.Bookmarks.Exists("CP") = True Then
                        objdoc1.Bookmarks.Item("CP").Range.Text = row4("CP")
                    End If
                End If

                If Not IsDBNull(row4("Poblacion")) Then
                    If objdoc1.Bookmarks.Exists("Poblacion") = True Then
                        objdoc1.Bookmarks.Item("Poblacion").Range.Text = row4("Poblacion")
                    End If
                End If

                If Not IsDBNull(row4("Provincia")) Then
                    If objdoc1.Bookmarks.Exists("Provincia") = True Then
                        objdoc1.Bookmarks.Item("Provincia").Range.Text = row4("Provincia")
                    End If
                End If

                If Not IsDBNull(row4("Situacion")) Then
                    If objdoc1.Bookmarks.Exists("Situacion") = True Then
                        objdoc1.Bookmarks.Item("Situacion").Range.Text = row4("Situacion")
                    End If
                End If

                If Not IsDBNull(row4("Sociedad")) Then
                    If objdoc1.Bookmarks.Exists("Sociedad") = True Then
                        objdoc1.Bookmarks.Item("Sociedad").Range.Text = row4("Sociedad")
                    End If
                End If

                If Not IsDBNull(row4("Particular")) Then
                    If objdoc1.Bookmarks.Exists("Particular") = True Then
                        objdoc1.Bookmarks.Item("Particular").Range.Text = row4("Particular")
                    End If
                End If

                If Not IsDBNull(row4("Oficina")) Then
                    If objdoc1.Bookmarks.Exists("Oficina") = True Then
                        objdoc1.Bookmarks.Item("Oficina").Range.Text = row4("Oficina")
                    End If
                End If

                If Not IsDBNull(row4("Movil")) Then
                    If objdoc1.Bookmarks.Exists("Movil") = True Then
                        objdoc1.Bookmarks.Item("Movil").Range.Text = row4("Movil")
                    End If
                End If

                If Not IsDBNull(row4("Fax")) Then
                    If objdoc1.Bookmarks.Exists("Fax") = True Then
                        objdoc1.Bookmarks.Item("Fax").Range.Text = row4("Fax")
                    End If
                End If

                ' The column name contains a hyphen but the bookmark tested is "email", so
                ' templates must use that spelling.
                If Not IsDBNull(row4("e-mail")) Then
                    If objdoc1.Bookmarks.Exists("email") = True Then
                        objdoc1.Bookmarks.Item("email").Range.Text = row4("e-mail")
                    End If
                End If

                If Not IsDBNull(row4("Paginaweb")) Then
                    If objdoc1.Bookmarks.Exists("Paginaweb") = True Then
                        objdoc1.Bookmarks.Item("Paginaweb").Range.Text = row4("Paginaweb")
                    End If
                End If

                ' No explicit formatting is applied to dates or numbers here; the value is
                ' assigned to the late-bound Text property just as it comes from the row.
                If Not IsDBNull(row4("FechaNacimiento")) Then
                    If objdoc1.Bookmarks.Exists("FechaNacimiento") = True Then
                        objdoc1.Bookmarks.Item("FechaNacimiento").Range.Text = row4("FechaNacimiento")
                    End If
                End If

                If Not IsDBNull(row4("CCAbonos")) Then
                    If objdoc1.Bookmarks.Exists("CCAbonos") = True Then
                        objdoc1.Bookmarks.Item("CCAbonos").Range.Text = row4("CCAbonos")
                    End If
                End If

                If Not IsDBNull(row4("CCCargos")) Then
                    If objdoc1.Bookmarks.Exists("CCCargos") = True Then
                        objdoc1.Bookmarks.Item("CCCargos").Range.Text = row4("CCCargos")
                    End If
                End If

                If Not IsDBNull(row4("CuotaColegial")) Then
                    If objdoc1.Bookmarks.Exists("CuotaColegial") = True Then
                        objdoc1.Bookmarks.Item("CuotaColegial").Range.Text = row4("CuotaColegial")
                    End If
                End If

                If Not IsDBNull(row4("ImporteCobertura")) Then
                    If objdoc1.Bookmarks.Exists("ImporteCobertura") = True Then
                        objdoc1.Bookmarks.Item("ImporteCobertura").Range.Text = row4("ImporteCobertura")
                    End If
                End If

                If Not IsDBNull(row4("PrimaFijaSRC")) Then
                    If objdoc1.Bookmarks.Exists("PrimaFijaSRC") = True Then
                        objdoc1.Bookmarks.Item("PrimaFijaSRC").Range.Text = row4("PrimaFijaSRC")
                    End If
                End If

                If Not IsDBNull(row4("ResponsabilidadCivil")) Then
                    If objdoc1.Bookmarks.Exists("ResponsabilidadCivil") = True Then
                        objdoc1.Bookmarks.Item("ResponsabilidadCivil").Range.Text = row4("ResponsabilidadCivil")
                    End If
                End If

                If Not IsDBNull(row4("CuentaContableDeudor")) Then
                    If objdoc1.Bookmarks.Exists("CuentaContableDeudor") = True Then
                        objdoc1.Bookmarks.Item("CuentaContableDeudor").Range.Text = row4("CuentaContableDeudor")
                    End If
                End If

                ' Column ConMusat feeds the bookmark ConMUSAAT, and the template must carry that
                ' exact bookmark name.
                If Not IsDBNull(row4("ConMusat")) Then
                    If objdoc1.Bookmarks.Exists("ConMUSAAT") = True Then
                        objdoc1.Bookmarks.Item("ConMUSAAT").Range.Text = row4("ConMusat")
                    End If
                End If

                If Not IsDBNull(row4("NMusaat")) Then
                    If objdoc1.Bookmarks.Exists("NMusaat") = True Then
                        objdoc1.Bookmarks.Item("NMusaat").Range.Text = row4("NMusaat")
                    End If
                End If

                If Not IsDBNull(row4("NPremaat")) Then
                    If objdoc1.Bookmarks.Exists("NPremaat") = True Then
                        objdoc1.Bookmarks.Item("NPremaat").Range.Text = row4("NPremaat")
                    End If
                End If

                If Not IsDBNull(row4("NPoliza")) Then
                    If objdoc1.Bookmarks.Exists("NPoliza") = True Then
                        objdoc1.Bookmarks.Item("NPoliza").Range.Text = row4("NPoliza")
                    End If
                End If

                If Not IsDBNull(row4("SRC1")) Then
                    If objdoc1.Bookmarks.Exists("SRC1") = True Then
                        objdoc1.Bookmarks.Item("SRC1").Range.Text = row4("SRC1")
                    End If
                End If

                If Not IsDBNull(row4("SRC2")) Then
                    If objdoc1.Bookmarks.Exists("SRC2") = True Then
                        objdoc1.Bookmarks.Item("SRC2").Range.Text = row4("SRC2")
                    End If
                End If

                If Not IsDBNull(row4("Observaciones")) Then
                    If objdoc1.Bookmarks.Exists("Observaciones") = True Then
                        objdoc1.Bookmarks.Item("Observaciones").Range.Text = row4("Observaciones")
                    End If
                End If

                ' These columns map one to one onto bookmarks of the same name. A template field
                ' is filled only if its bookmark name appears in one of these Exists checks.
                If Not IsDBNull(row4("vuDomicilio")) Then
                    If objdoc1.Bookmarks.Exists("vuDomicilio") = True Then
                        objdoc1.Bookmarks.Item("vuDomicilio").Range.Text = row4("vuDomicilio")
                    End If
                End If

                If Not IsDBNull(row4("vuPoblacion")) Then
                    If objdoc1.Bookmarks.Exists("vuPoblacion") = True Then
                        objdoc1.Bookmarks.Item("vuPoblacion").Range.Text = row4("vuPoblacion")
                    End If
                End If

                If Not IsDBNull(row4("vuProvincia")) Then
                    If objdoc1.Bookmarks.Exists("vuProvincia") = True Then
                        objdoc1.Bookmarks.Item("vuProvincia").Range.Text = row4("vuProvincia")
                    End If
                End If

                If Not IsDBNull(row4("vuCP")) Then
                    If objdoc1.Bookmarks.Exists("vuCP") = True Then
                        objdoc1.Bookmarks.Item("vuCP").Range.Text = row4("vuCP")
                    End If
                End If

                If Not IsDBNull(row4("vuTelefono1")) Then
                    If objdoc1.Bookmarks.Exists("vuTelefono1") = True Then
                        objdoc1.Bookmarks.Item("vuTelefono1").Range.Text = row4("vuTelefono1")
                    End If
                End If

                If Not IsDBNull(row4("vuTelefono2")) Then
                    If objdoc1.Bookmarks.Exists("vuTelefono2") = True Then
                        objdoc1.Bookmarks.Item("vuTelefono2").Range.Text = row4("vuTelefono2")
                    End If
                End If

                If Not IsDBNull(row4("vuFax")) Then
                    If objdoc1.Bookmarks.Exists("vuFax") = True Then
                        objdoc1.Bookmarks.Item("vuFax").Range.Text = row4("vuFax")
                    End If
                End If

                If Not IsDBNull(row4("vuEmail")) Then
                    If objdoc1.Bookmarks.Exists("vuEmail") = True Then
                        objdoc1.Bookmarks.Item("vuEmail").Range.Text = row4("vuEmail")
                    End If
                End If

                If Not IsDBNull(row4("vuWeb")) Then
                    If objdoc1.Bookmarks.Exists("vuWeb") = True Then
                        objdoc1.Bookmarks.Item("vuWeb").Range.Text = row4("vuWeb")
                    End If
                End If

                If Not IsDBNull(row4("vuInformacionComercial")) Then
                    If objdoc1.Bookmarks.Exists("vuInformacionComercial") = True Then
                        objdoc1.Bookmarks.Item("vuInformacionComercial").Range.Text = row4("vuInformacionComercial")
                    End If
                End If

                If Not IsDBNull(row4("vuAparejador")) Then
                    If objdoc1.Bookmarks.Exists("vuAparejador") = True Then
                        objdoc1.Bookmarks.Item("vuAparejador").Range.Text = row4("vuAparejador")
                    End If
                End If

                If Not IsDBNull(row4("vuArquitectoTecnico")) Then
                    If objdoc1.Bookmarks.Exists("vuArquitectoTecnico") = True Then
                        objdoc1.Bookmarks.Item("vuArquitectoTecnico").Range.Text = row4("vuArquitectoTecnico")
                    End If
                End If

                If Not IsDBNull(row4("vuIngenieroEdificacion")) Then
                    If objdoc1.Bookmarks.Exists("vuIngenieroEdificacion") = True Then
                        objdoc1.Bookmarks.Item("vuIngenieroEdificacion").Range.Text = row4("vuIngenieroEdificacion")
                    End If
                End If

                If Not IsDBNull(row4("vuNombre")) Then
                    If objdoc1.Bookmarks.Exists("vuNombre") = True Then
                        objdoc1.Bookmarks.Item("vuNombre").Range.Text = row4("vuNombre")
                    End If
                End If

                If Not IsDBNull(row4("vuApellidos")) Then
                    If objdoc1.Bookmarks.Exists("vuApellidos") = True Then
                        objdoc1.Bookmarks.Item("vuApellidos").Range.Text = row4("vuApellidos")
                    End If
                End If

                ' Same pattern for the vucddatos columns. Each bookmark name keeps the underscore
                ' exactly as written in the column name.
                If Not IsDBNull(row4("vucddatos_Telefono")) Then
                    If objdoc1.Bookmarks.Exists("vucddatos_Telefono") = True Then
                        objdoc1.Bookmarks.Item("vucddatos_Telefono").Range.Text = row4("vucddatos_Telefono")
                    End If
                End If

                If Not IsDBNull(row4("vucddatos_Movil")) Then
                    If objdoc1.Bookmarks.Exists("vucddatos_Movil") = True Then
                        objdoc1.Bookmarks.Item("vucddatos_Movil").Range.Text = row4("vucddatos_Movil")
                    End If
                End If

                If Not IsDBNull(row4("vucddatos_Fax")) Then
                    If objdoc1.Bookmarks.Exists("vucddatos_Fax") = True Then
                        objdoc1.Bookmarks.Item("vucddatos_Fax").Range.Text = row4("vucddatos_Fax")
                    End If
                End If

                If Not IsDBNull(row4("vucddatos_Email")) Then
                    If objdoc1.Bookmarks.Exists("vucddatos_Email") = True Then
                        objdoc1.Bookmarks.Item("vucddatos_Email").Range.Text = row4("vucddatos_Email")
                    End If
                End If

                If Not IsDBNull(row4("vucddatos_URL")) Then
                    If objdoc1.Bookmarks.Exists("vucddatos_URL") = True Then
                        objdoc1.Bookmarks.Item("vucddatos_URL").Range.Text = row4("vucddatos_URL")
                    End If
                End If

                ' These three blocks repeat the vuAparejador, vuArquitectoTecnico and
                ' vuIngenieroEdificacion writes from above, with the same columns and bookmarks.
                ' Each one is still guarded by its own null and Exists checks.
                If Not IsDBNull(row4("vuAparejador")) Then
                    If objdoc1.Bookmarks.Exists("vuAparejador") = True Then
                        objdoc1.Bookmarks.Item("vuAparejador").Range.Text = row4("vuAparejador")
                    End If
                End If

                If Not IsDBNull(row4("vuArquitectoTecnico")) Then
                    If objdoc1.Bookmarks.Exists("vuArquitectoTecnico") = True Then
                        objdoc1.Bookmarks.Item("vuArquitectoTecnico").Range.Text = row4("vuArquitectoTecnico")
                    End If
                End If

                If Not IsDBNull(row4("vuIngenieroEdificacion")) Then
                    If objdoc1.Bookmarks.Exists("vuIngenieroEdificacion") = True Then
                        objdoc1.Bookmarks.Item("vuIngenieroEdificacion").Range.Text = row4("vuIngenieroEdificacion")
                    End If
                End If

                ' The vutitulacion series is numbered 1 to 9. A bookmark outside that range, such
                ' as vutitulacion10, is never filled.
                If Not IsDBNull(row4("vutitulacion1")) Then
                    If objdoc1.Bookmarks.Exists("vutitulacion1") = True Then
                        objdoc1.Bookmarks.Item("vutitulacion1").Range.Text = row4("vutitulacion1")
                    End If
                End If

                If Not IsDBNull(row4("vutitulacion2")) Then
                    If objdoc1.Bookmarks.Exists("vutitulacion2") = True Then
                        objdoc1.Bookmarks.Item("vutitulacion2").Range.Text = row4("vutitulacion2")
                    End If
                End If

                If Not IsDBNull(row4("vutitulacion3")) Then
                    If objdoc1.Bookmarks.Exists("vutitulacion3") = True Then
                        objdoc1.Bookmarks.Item("vutitulacion3").Range.Text = row4("vutitulacion3")
                    End If
                End If

                If Not IsDBNull(row4("vutitulacion4")) Then
                    If objdoc1.Bookmarks.Exists("vutitulacion4") = True Then
                        objdoc1.Bookmarks.Item("vutitulacion4").Range.Text = row4("vutitulacion4")
                    End If
                End If

                If Not IsDBNull(row4("vutitulacion5")) Then
                    If objdoc1.Bookmarks.Exists("vutitulacion5") = True Then
                        objdoc1.Bookmarks.Item("vutitulacion5").Range.Text = row4("vutitulacion5")
                    End If
                End If

                If Not IsDBNull(row4("vutitulacion6")) Then
                    If objdoc1.Bookmarks.Exists("vutitulacion6") = True Then
                        objdoc1.Bookmarks.Item("vutitulacion6").Range.Text = row4("vutitulacion6")
                    End If
                End If

                If Not IsDBNull(row4("vutitulacion7")) Then
                    If objdoc1.Bookmarks.Exists("vutitulacion7") = True Then
                        objdoc1.Bookmarks.Item("vutitulacion7").Range.Text = row4("vutitulacion7")
                    End If
                End If

                If Not IsDBNull(row4("vutitulacion8")) Then
                    If objdoc1.Bookmarks.Exists("vutitulacion8") = True Then
                        objdoc1.Bookmarks.Item("vutitulacion8").Range.Text = row4("vutitulacion8")
                    End If
                End If

                If Not IsDBNull(row4("vutitulacion9")) Then
                    If objdoc1.Bookmarks.Exists("vutitulacion9") = True Then
                        objdoc1.Bookmarks.Item("vutitulacion9").Range.Text = row4("vutitulacion9")
                    End If
                End If

                ' The CfechafinTitulacion bookmarks are numbered from 0 to 2, while the
                ' vufechatitulacion series that follows runs from 1 to 9.
                If Not IsDBNull(row4("CfechafinTitulacion0")) Then
                    If objdoc1.Bookmarks.Exists("CfechafinTitulacion0") = True Then
                        objdoc1.Bookmarks.Item("CfechafinTitulacion0").Range.Text = row4("CfechafinTitulacion0")
                    End If
                End If

                If Not IsDBNull(row4("CfechafinTitulacion1")) Then
                    If objdoc1.Bookmarks.Exists("CfechafinTitulacion1") = True Then
                        objdoc1.Bookmarks.Item("CfechafinTitulacion1").Range.Text = row4("CfechafinTitulacion1")
                    End If
                End If

                If Not IsDBNull(row4("CfechafinTitulacion2")) Then
                    If objdoc1.Bookmarks.Exists("CfechafinTitulacion2") = True Then
                        objdoc1.Bookmarks.Item("CfechafinTitulacion2").Range.Text = row4("CfechafinTitulacion2")
                    End If
                End If

                If Not IsDBNull(row4("vufechatitulacion1")) Then
                    If objdoc1.Bookmarks.Exists("vufechatitulacion1") = True Then
                        objdoc1.Bookmarks.Item("vufechatitulacion1").Range.Text = row4("vufechatitulacion1")
                    End If
                End If

                If Not IsDBNull(row4("vufechatitulacion2")) Then
                    If objdoc1.Bookmarks.Exists("vufechatitulacion2") = True Then
                        objdoc1.Bookmarks.Item("vufechatitulacion2").Range.Text = row4("vufechatitulacion2")
                    End If
                End If

                If Not IsDBNull(row4("vufechatitulacion3")) Then
                    If objdoc1.Bookmarks.Exists("vufechatitulacion3") = True Then
                        objdoc1.Bookmarks.Item("vufechatitulacion3").Range.Text = row4("vufechatitulacion3")
                    End If
                End If

                If Not IsDBNull(row4("vufechatitulacion4")) Then
                    If objdoc1.Bookmarks.Exists("vufechatitulacion4") = True Then
                        objdoc1.Bookmarks.Item("vufechatitulacion4").Range.Text = row4("vufechatitulacion4")
                    End If
                End If

                If Not IsDBNull(row4("vufechatitulacion5")) Then
                    If objdoc1.Bookmarks.Exists("vufechatitulacion5") = True Then
                        objdoc1.Bookmarks.Item("vufechatitulacion5").Range.Text = row4("vufechatitulacion5")
                    End If
                End If

                If Not IsDBNull(row4("vufechatitulacion6")) Then
                    If objdoc1.Bookmarks.Exists("vufechatitulacion6") = True Then
                        objdoc1.Bookmarks.Item("vufechatitulacion6").Range.Text = row4("vufechatitulacion6")
                    End If
                End If

                If Not IsDBNull(row4("vufechatitulacion7")) Then
                    If objdoc1.Bookmarks.Exists("vufechatitulacion7") = True Then
                        objdoc1.Bookmarks.Item("vufechatitulacion7").Range.Text = row4("vufechatitulacion7")
                    End If
                End If

                If Not IsDBNull(row4("vufechatitulacion8")) Then
                    If objdoc1.Bookmarks.Exists("vufechatitulacion8") = True Then
                        objdoc1.Bookmarks.Item("vufechatitulacion8").Range.Text = row4("vufechatitulacion8")
                    End If
                End If

                If Not IsDBNull(row4("vufechatitulacion9")) Then
                    If objdoc1.Bookmarks.Exists("vufechatitulacion9") = True Then
                        objdoc1.Bookmarks.Item("vufechatitulacion9").Range.Text = row4("vufechatitulacion9")
                    End If
                End If

                ' The Escuela columns use two-digit suffixes from 01 to 09. Templates therefore
                ' need bookmarks named Escuela01 and so on, not Escuela1.
                If Not IsDBNull(row4("Escuela01")) Then
                    If objdoc1.Bookmarks.Exists("Escuela01") = True Then
                        objdoc1.Bookmarks.Item("Escuela01").Range.Text = row4("Escuela01")
                    End If
                End If

                If Not IsDBNull(row4("Escuela02")) Then
                    If objdoc1.Bookmarks.Exists("Escuela02") = True Then
                        objdoc1.Bookmarks.Item("Escuela02").Range.Text = row4("Escuela02")
                    End If
                End If

                If Not IsDBNull(row4("Escuela03")) Then
                    If objdoc1.Bookmarks.Exists("Escuela03") = True Then
                        objdoc1.Bookmarks.Item("Escuela03").Range.Text = row4("Escuela03")
                    End If
                End If

                If Not IsDBNull(row4("Escuela04")) Then
                    If objdoc1.Bookmarks.Exists("Escuela04") = True Then
                        objdoc1.Bookmarks.Item("Escuela04").Range.Text = row4("Escuela04")
                    End If
                End If

                If Not IsDBNull(row4("Escuela05")) Then
                    If objdoc1.Bookmarks.Exists("Escuela05") = True Then
                        objdoc1.Bookmarks.Item("Escuela05").Range.Text = row4("Escuela05")
                    End If
                End If

                If Not IsDBNull(row4("Escuela06")) Then
                    If objdoc1.Bookmarks.Exists("Escuela06") = True Then
                        objdoc1.Bookmarks.Item("Escuela06").Range.Text = row4("Escuela06")
                    End If
                End If

                If Not IsDBNull(row4("Escuela07")) Then
                    If objdoc1.Bookmarks.Exists("Escuela07") = True Then
                        objdoc1.Bookmarks.Item("Escuela07").Range.Text = row4("Escuela07")
                    End If
                End If

                If Not IsDBNull(row4("Escuela08")) Then
                    If objdoc1.Bookmarks.Exists("Escuela08") = True Then
                        objdoc1.Bookmarks.Item("Escuela08").Range.Text = row4("Escuela08")
                    End If
                End If

                If Not IsDBNull(row4("Escuela09")) Then
                    If objdoc1.Bookmarks.Exists("Escuela09") = True Then
                        objdoc1.Bookmarks.Item("Escuela09").Range.Text = row4("Escuela09")
                    End If
                End If

                ' Incom_Activo and Inhab_Activo are copied as they come, with no translation of
                ' their values into text.
                If Not IsDBNull(row4("Incom_Activo")) Then
                    If objdoc1.Bookmarks.Exists("Incom_Activo") = True Then
                        objdoc1.Bookmarks.Item("Incom_Activo").Range.Text = row4("Incom_Activo")
                    End If
                End If

                If Not IsDBNull(row4("Inhab_Activo")) Then
                    If objdoc1.Bookmarks.Exists("Inhab_Activo") = True Then
                        objdoc1.Bookmarks.Item("Inhab_Activo").Range.Text = row4("Inhab_Activo")
                    End If
                End If

                If Not IsDBNull(row4("FechaColegiado")) Then
                    If objdoc1.Bookmarks.Exists("FechaColegiado") = True Then
                        objdoc1.Bookmarks.Item("FechaColegiado").Range.Text = row4("FechaColegiado")
                    End If
                End If

                If Not IsDBNull(row4("FechaBaja")) Then
                    If objdoc1.Bookmarks.Exists("FechaBaja") = True Then
                        objdoc1.Bookmarks.Item("FechaBaja").Range.Text = row4("FechaBaja")
                    End If
                End If

                If Not IsDBNull(row4("NumConsejo")) Then
                    If objdoc1.Bookmarks.Exists("NumConsejo") = True Then
                        objdoc1.Bookmarks.Item("NumConsejo").Range.Text = row4("NumConsejo")
                    End If
                End If

                If Not IsDBNull(row4("ConPREMAAT")) Then
                    If objdoc1.Bookmarks.Exists("ConPREMAAT") = True Then
                        objdoc1.Bookmarks.Item("ConPREMAAT").Range.Text = row4("ConPREMAAT")
                    End If
                End If

                ' Column musaatPLUS feeds the bookmark SRC_Compania, so the template bookmark name
                ' differs from the column name.
                If Not IsDBNull(row4("musaatPLUS")) Then
                    If objdoc1.Bookmarks.Exists("SRC_Compania") = True Then
                        objdoc1.Bookmarks.Item("SRC_Compania").Range.Text = row4("musaatPLUS")
                    End If
                End If

                ' Column complementoG1 feeds the bookmark RETA, which is the last mapping. Any new
                ' field has to be added as another block of this kind inside the loop.
                If Not IsDBNull(row4("complementoG1")) Then
                    If objdoc1.Bookmarks.Exists("RETA") = True Then
                        objdoc1.Bookmarks.Item("RETA").Range.Text = row4("complementoG1")
                    End If
                End If

            Next

            dadr1 = Nothing
            cmddr1 = Nothing
            ' Called with no arguments, SaveAs keeps the document's current name, which is the
            ' temporary copy. The filled result is therefore on disk before Word is shown.
            objdoc1.SaveAs()
            ' Word becomes visible only after every write and the save have succeeded. On success
            ' the instance is left running for the user and is not quit here.
            objword1.Visible = True

        Catch ex As Exception
            ' Any exception from the copy, the Word automation, the query or a missing column ends
            ' up here. AlmacenarERROR receives a fixed code and the form name, and the user sees
            ' the same message text in a box.
            AlmacenarERROR("Incidencia-260", ex.Message, "fcolegiados-Marcadores", False)
            MsgBox(ex.Message)
            ' objword1 is still Nothing when the failure came before CreateObject returned, for
            ' example a missing template, and then there is no Word instance to close.
            If objword1 IsNot Nothing Then
                Try
                    ' Quit(False) closes Word without saving, so any partial bookmark edits are
                    ' discarded, and the temporary copy stays on disk as FileCopy left it. The
                    ' empty inner Catch ignores a failure to quit, so it cannot replace the error
                    ' already reported.
                    objword1.Quit(False)
                Catch
                End Try
            End If
        End Try


    End Sub

End Class

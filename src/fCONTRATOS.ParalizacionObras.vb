' Generates the set of work-stoppage letters for one case file. It first picks an output folder:
' the case's cloud or desktop folder with an "otros" subfolder, or a temporary path if neither
' route is set. It then produces one letter per promoter row, one per technician row, and one each
' from ImprimirRenunciaAyto, ImprimirRenunciaInspeccionTrabajo and ImprimirRenunciaRALVOLIX. Each
' stage runs only if the previous one returned True, so a failure stops the later letters without
' undoing earlier ones. The template letter reads both grids, the address text boxes and the
' shared connection cn, and fills Word bookmarks through late-bound automation.
Imports System
Imports System.IO
Imports System.Security.AccessControl
Imports System.Security.Cryptography
Imports iTextSharp.text.pdf
Imports iTextSharp.text.xml
Imports iTextSharp.text
Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    Private Sub lblUsuario_Click(sender As Object, e As EventArgs) Handles lblUsuario.Click

    End Sub
    Private Sub ParalizaciónDeObrasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ParalizaciónDeObrasToolStripMenuItem.Click
        Paralizacion_Obras_Badajoz()
    End Sub
    Private Sub Paralizacion_Obras_Badajoz()
        Dim R1, R2 As Boolean
        Dim R3, R4, R5 As Boolean
        Dim L_PROPIETARIOS As String
        Dim f As String
        Dim i, CuentaReg As Integer
        ' The temporary .docx path is only a fallback; EsDigital chooses which route is checked,
        ' and a non-empty route replaces it.
        f = funcionesGenerales.NuevoFicheroTemporal("docx")

        L_PROPIETARIOS = ""
        R5 = True

        If EsDigital = True Then
            If L_RutaExpediente_Cloud <> "" Then
                f = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                ' The subfolder is created when missing, and f always ends with a backslash
                ' because ImprimirRenunciaRALVOLIX appends its file name directly to it.
                If IO.Directory.Exists(f & "\otros\") = False Then
                    IO.Directory.CreateDirectory(f & "\otros\")
                End If
                f = f & "\otros\"
            End If
        Else
            If L_RutaExpediente_Desktop <> "" Then
                f = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
                If IO.Directory.Exists(f & "\otros") = False Then
                    IO.Directory.CreateDirectory(f & "\otros")
                End If
                f = f & "\otros\"
            End If
        End If

        If GridPropietarios.Rows.Count > 0 Then
            R1 = True
            ' The counter is 1-based and the grid 0-based, hence i - 1, and i is also passed as
            ' the letter number. Because the call comes before And R1, every row is still printed
            ' after a failure, but R1 stays False once any row fails.
            For i = 1 To GridPropietarios.Rows.Count
                ' The text block is rebuilt for each row, not accumulated: cell 2, cell 4, cell 5
                ' in parentheses followed by cell 3, then cell 6, one per line.
                L_PROPIETARIOS = GridPropietarios.Rows(i - 1).Cells(2).Value & vbNewLine & GridPropietarios.Rows(i - 1).Cells(4).Value & vbNewLine & "(" & GridPropietarios.Rows(i - 1).Cells(5).Value & ") " & GridPropietarios.Rows(i - 1).Cells(3).Value & vbNewLine & GridPropietarios.Rows(i - 1).Cells(6).Value
                R1 = ImprimirRenunciaPromotor(f, i, L_PROPIETARIOS, "PARALIZACION") And R1
            Next
        Else
            MsgBox("El expediente " & CodExpediente.Text & ", no contiene promotores para poder realizar el documento de paralización de obras", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Paralización de obras")
            R1 = False
        End If

        ' Each group of letters is produced only if the previous group succeeded. R1 and R2 are
        ' False if any row in their loop failed.
        If R1 = True Then
            If GridColegiados.Rows.Count > 0 Then
                R2 = True
                ' Each technician row gets its own letter numbered CuentaReg, and one failure
                ' makes R2 False without skipping the remaining rows.
                For CuentaReg = 1 To GridColegiados.Rows.Count
                    L_PROPIETARIOS = GridColegiados.Rows(CuentaReg - 1).Cells(2).Value
                    R2 = ImprimirRenunciaColegiado(f, CuentaReg, "PARALIZACION") And R2
                Next
            Else
                MsgBox("El expediente " & CodExpediente.Text & ", no contiene colegiados para poder realizar el documento de paralización de obras", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Paralización de obras")
                R2 = False
            End If
            If R2 = True Then
                R3 = ImprimirRenunciaAyto(f, "PARALIZACION")
                If R3 = True Then
                    ' The inspection letter always uses number 1 and a fixed recipient text split
                    ' over two lines.
                    R4 = ImprimirRenunciaInspeccionTrabajo(f, 1, "INSPECCION DE TRABAJO " & vbNewLine & " BADAJOZ ", "PARALIZACION")
                    If R4 = True Then
                        R5 = ImprimirRenunciaRALVOLIX(f, "PARALIZACION")
                        ' R5 is part of this condition, so this message depends on the
                        ' association letter's result.
                        If R1 = True And R2 = True And R3 = True And R4 = True And R5 = True Then
                            MsgBox("Cartas de paralización de obra generadas correctamente", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Paralizacion de obras")
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    Private Function ImprimirRenunciaRALVOLIX(ByVal rutafichero As String, Optional ByVal documento As String = "RENUNCIA") As Boolean
        Dim paso As String
        Dim L_Municipio As String
        Dim L_direccion As String
        Dim L_colegiados As String
        Dim L_propietarios As String
        Dim param As String
        Dim param2 As String
        Dim cmd As SqlClient.SqlCommand
        Dim dt As DataTable
        Dim Aparejador As Boolean
        Dim i As Integer

        Dim appWord As Object
        Dim wordBookMark As Object
        Dim appWordDoc As Object

        ' Only the Catch block sets False, so an empty grid or missing data is not treated as a
        ' failure.
        ImprimirRenunciaRALVOLIX = True

        Try
            rutafichero = rutafichero + "Paralizacionobracoade.docx"
            FileCopy(G_PathReportsNET & "Paralizacionobracoade.docx", rutafichero)

            dt = New DataTable
            L_propietarios = ""
            L_colegiados = ""
            param = ""
            param2 = ""
            Aparejador = False
            appWord = CreateObject("Word.Application")
            appWordDoc = appWord.Documents.open(rutafichero)
            ' With no technician rows, param stays empty and the colegiado bookmark is cleared.
            If GridColegiados.Rows.Count > 0 Then
                For i = 1 To GridColegiados.Rows.Count
                    ' Each row's code from cell 0 is looked up with a parameterised query on cn,
                    ' which SqlClient requires to be open already.
                    param2 = "SELECT vuAparejador, vuArquitectoTecnico, vuIngenieroEdificacion, sexo FROM colegiados WHERE ccolegiado=@ccolegiado"
                    cmd = New SqlClient.SqlCommand(param2, cn)
                    cmd.Parameters.AddWithValue("@ccolegiado", GridColegiados.Rows(i - 1).Cells(0).Value)
                    dt = New DataTable
                    dt.Load(cmd.ExecuteReader())
                    dt.TableName = "TABLALECTURA"
                    param = param & paso
                    For Each fila As DataRow In dt.Rows
                        ' The flags are checked in priority order: vuAparejador, then
                        ' vuArquitectoTecnico, then vuIngenieroEdificacion. Aparejador works as a
                        ' found marker, so only the first true flag sets the title, and a NULL
                        ' flag counts as false.
                        If IsDBNull(fila.Item("vuAparejador")) = False Then
                            If CBool(fila.Item("vuAparejador")) = True Then
                                L_colegiados = "Aparejador "
                                Aparejador = True
                            End If
                        End If
                        If Aparejador = False Then
                            If IsDBNull(fila.Item("vuArquitectoTecnico")) = False Then
                                If CBool(fila.Item("vuArquitectoTecnico")) = True Then
                                    L_colegiados = "Arquitecto Técnico "
                                    Aparejador = True
                                End If
                            End If
                        End If
                        If Aparejador = False Then
                            If IsDBNull(fila.Item("vuIngenieroEdificacion")) = False Then
                                If CBool(fila.Item("vuIngenieroEdificacion")) = True Then
                                    L_colegiados = "Ingeniero de Edificación "
                                    Aparejador = True
                                End If
                            End If
                        End If
                        If Aparejador = True Then
                            ' paso was added before this technician: empty before the first and
                            ' " y " after it, so the names are joined with " y ".
                            param = param & L_colegiados
                            ' Resetting the marker lets the next row be checked afresh. If no flag
                            ' is true, no title is appended for that row.
                            Aparejador = False
                        End If
                        If IsDBNull(fila.Item("sexo")) = False Then
                            ' UCase makes the HOMBRE match case-insensitive. Any other non-NULL
                            ' value gives Dña., and NULL gives no honorific.
                            If UCase(fila.Item("sexo")) = "HOMBRE" Then
                                param = param & " D. "
                            Else
                                param = param & " Dña. "
                            End If
                        End If
                    Next
                    dt = Nothing
                    cmd = Nothing
                    ' The name is added once per grid row, even when the query returned no rows.
                    ' Example: a male aparejador named X Y gives "Aparejador  D. X Y", with a
                    ' double space from the title's trailing space.
                    param = param & funcionesAgentes.SacarNombre(GridColegiados.Rows(i - 1).Cells(2).Value) & " " & funcionesAgentes.SacarApellidos(GridColegiados.Rows(i - 1).Cells(2).Value)
                    paso = " y "
                Next
            End If
            wordBookMark = appWordDoc.Bookmarks.Item("colegiado").Range
            wordBookMark.Text = param
            ' paso is reused as scratch for the street address. Trim removes only the outer
            ' spaces, so empty inner fields still leave their separators, such as the hyphen
            ' between floor and door.
            paso = CnewVia.Text & " " & CnewDireccion.Text & ", " & CnewNumero.Text & " " & CnewPiso.Text & "-" & CnewPuerta.Text & " " & CnewPortal.Text & " " & CnewEscalera.Text
            param = " de " & Municipio.Text & ", " & Provincia.Text
            wordBookMark = appWordDoc.Bookmarks.Item("emplazamiento").Range
            ' The text reads as work type, " en ", address, then " de " municipality and province.
            wordBookMark.Text = ClaseTrabajo.Text & " en " & Trim(paso) & param
            wordBookMark = appWordDoc.Bookmarks.Item("expediente").Range
            wordBookMark.Text = CodExpediente.Text
            ' Resetting paso makes the promoter list start without a separator. With no promoters,
            ' the promotor bookmark keeps the template's text.
            paso = ""
            If GridPropietarios.Rows.Count > 0 Then
                For i = 1 To GridPropietarios.Rows.Count
                    L_propietarios = L_propietarios & paso & GridPropietarios.Rows(i - 1).Cells(2).Value
                    paso = " y "
                Next
                wordBookMark = appWordDoc.Bookmarks.Item("promotor").Range
                wordBookMark.Text = L_propietarios
            End If
            ' The footer joins the college town, the server's long date and a fixed signature
            ' block, with blank lines left for signing.
            param = G_PoblacionColegio3 & ", " & G_FechaServidor_S_larga & vbNewLine & "LA SECRETARIA" & vbNewLine & vbNewLine & vbNewLine & "Fdo.: Ana López García"
            wordBookMark = appWordDoc.Bookmarks.Item("pie").Range
            wordBookMark.Text = param

            ' Save, close and quit run only when every step succeeded; an exception skips them,
            ' and Word is shut down in the Catch instead.
            appWordDoc.SaveAs()
            appWordDoc.close()
            appWord.quit()
        Catch ex As Exception
            CerrarWord(appWord)
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "Paralizacionobracoade.docx")
            ' Returning False here stops Paralizacion_Obras_Badajoz from showing its success
            ' message.
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - ImprimirRenunciaRALVOLIX", False)
            ImprimirRenunciaRALVOLIX = False
        End Try
    End Function
End Class

' Fills a Word copy of the resumption-of-works template with data from the form and returns
' whether it succeeded. It copies the template to the given folder, opens it through late-bound
' Word automation and writes text into named bookmarks. Each row of GridColegiados is looked up in
' the colegiados table to build a professional title, courtesy form and name, and owners from
' GridPropietarios are joined with " y ". The site address, both dates, the file number and a
' signature footer are also written before the copy is saved and Word is closed. On any exception
' Word is closed, a message is shown, the error is logged and False is returned.
Imports System.Data.SqlClient
Imports System.IO.Directory
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Runtime.InteropServices
Imports ClosedXML.Excel

Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    Private Function ImprimirReanudacionRALVOLIX(ByVal rutafichero As String, ByVal fechaP As String, _
                                              ByVal fechaR As String, _
        Optional ByVal documento As String = "RENUNCIA") As Boolean

        Dim cmdConsulta As SqlCommand
        Dim respuesta As Boolean = True

        Dim MiTabla As DataTable
        Dim wA As Object = Nothing
        Try
            ' The file name is appended directly, so rutafichero must already end with a folder
            ' separator.
            rutafichero = rutafichero & "Reanudacionobracoade.docx"
            'copiamos a la carpeta deldocumento del colegiado
            FileCopy(G_PathReportsNET & "Reanudacionobracoade.docx", rutafichero)

            MiTabla = New DataTable
            Dim textoCab As String = ""
            Dim pieFirmaDoc As String = ""
            Dim tipocol As String = ""
            Dim refColegio As String = ""
            Dim contador As Integer
            Dim aSQL As String
            Dim T9 As String
            Dim esTecnico As Boolean = False

            'prueba de abrir documento
            wA = CreateObject("Word.Application")
            Dim wDoc As Object

            wDoc = wA.Documents.open(rutafichero)

            'Cargamos tabla entrada
            If Me.GridColegiados.Rows.Count > 0 Then
                contador = 1
                Dim nCol As Integer = Me.GridColegiados.Rows.Count
                While contador <= nCol
                    aSQL = "SELECT vuAparejador, vuArquitectoTecnico, vuIngenieroEdificacion, sexo FROM colegiados WHERE ccolegiado=@ccolegiado"
                    ' The shared connection cn must already be open, because ExecuteReader is
                    ' called without opening it.
                    cmdConsulta = New SqlCommand(aSQL, cn)
                    cmdConsulta.Parameters.AddWithValue("@ccolegiado", Me.GridColegiados.Rows(contador - 1).Cells(0).Value)
                    MiTabla = New DataTable
                    MiTabla.Load(cmdConsulta.ExecuteReader())
                    MiTabla.TableName = "TABLALECTURA"
                    ' Title precedence is vuAparejador, then vuArquitectoTecnico, then
                    ' vuIngenieroEdificacion, because esTecnico blocks the later checks once a
                    ' flag is true. A NULL flag counts as not set.
                    For Each row As DataRow In MiTabla.Rows
                        If Not IsDBNull(row.Item("vuAparejador")) Then
                            If CBool(row.Item("vuAparejador")) = True Then

                                tipocol = "Aparejador "
                                esTecnico = True
                            End If
                        End If
                        If Not esTecnico Then
                            If Not IsDBNull(row.Item("vuArquitectoTecnico")) Then
                                If CBool(row.Item("vuArquitectoTecnico")) = True Then

                                    tipocol = "Arquitecto Técnico "
                                    esTecnico = True
                                End If
                            End If
                        End If
                        If Not esTecnico Then
                            If Not IsDBNull(row.Item("vuIngenieroEdificacion")) Then
                                If CBool(row.Item("vuIngenieroEdificacion")) = True Then

                                    tipocol = "Ingeniero de Edificación "
                                    esTecnico = True
                                End If
                            End If
                        End If
                        ' On the first member T9 is still Nothing, which VB concatenates as an
                        ' empty string, so no " y " comes before the first member. Later
                        ' members are joined with " y ".
                        refColegio = refColegio & T9
                        ' esTecnico is reset after use so that the next member's flags are checked
                        ' from scratch.
                        If esTecnico Then
                            refColegio = refColegio & tipocol
                            esTecnico = False
                        End If
                        ' Any value other than "HOMBRE" gives "Dña.", and a NULL sexo adds no
                        ' courtesy form. For example, a male Aparejador as the second member
                        ' appends " y Aparejador  D. " followed by his name.
                        If Not IsDBNull(row.Item("sexo")) Then
                            If UCase(row.Item("sexo")) = "HOMBRE" Then
                                refColegio = refColegio & " D. "
                            Else
                                refColegio = refColegio & " Dña. "
                            End If
                        End If
                    Next
                    MiTabla = Nothing
                    cmdConsulta = Nothing
                    ' The name is appended even if the query returned no row, and both parts come
                    ' from cell 2 of the same grid row.
                    refColegio = refColegio & SacarNombre(CStr(Me.GridColegiados.Rows(contador - 1).Cells(2).Value)) & _
                        " " & SacarApellidos(CStr(Me.GridColegiados.Rows(contador - 1).Cells(2).Value))

                    T9 = " y "
                    contador = contador + 1
                End While
            End If

            ' Each bookmark name must exist in the template, otherwise Item throws and the whole
            ' method fails through the Catch.
            wDoc.Bookmarks.Item("colegiado").Range.Text = refColegio
            Dim dirObra As String
            Dim tecnicos As String

            'Emplazamiento
            dirObra = Me.CnewVia.Text & " " & Me.CnewDireccion.Text & ", " & Me.CnewNumero.Text & " " & _
                    Me.CnewPiso.Text & "-" & Me.CnewPuerta.Text & " " & Me.CnewPortal.Text & " " & _
                    Me.CnewEscalera.Text
            tecnicos = " de " & Me.Municipio.Text & ", " & Me.Provincia.Text

            ' Trim removes only outer spaces, so the ", " and "-" separators stay even when their
            ' fields are empty.
            wDoc.Bookmarks.Item("emplazamiento").Range.Text = Me.ClaseTrabajo.Text & " en " & Trim(dirObra) & tecnicos

            'fecha paralización
            wDoc.Bookmarks.Item("fechaParalizacion").Range.Text = fechaP

            'fecha reanudación
            wDoc.Bookmarks.Item("fechaReanudacion").Range.Text = fechaR

            'Nº Expediente
            wDoc.Bookmarks.Item("expediente").Range.Text = Me.CodExpediente.Text

            'propietarios
            T9 = ""
            ' The promotor bookmark is written only when there is at least one owner. Otherwise
            ' the template text is left unchanged.
            If Me.GridPropietarios.Rows.Count > 0 Then
                contador = 1
                Dim nReg As Integer = Me.GridPropietarios.Rows.Count
                While contador <= nReg
                    ' With owners A and B, T9 is "" on the first pass and " y " afterwards, which
                    ' gives "A y B".
                    textoCab = CStr(textoCab + T9) & Me.GridPropietarios.Rows(contador - 1).Cells(2).Value
                    T9 = " y "
                    contador = contador + 1
                End While
                wDoc.Bookmarks.Item("promotor").Range.Text = textoCab

            End If

            'pie de documento
            pieFirmaDoc = variables.G_PoblacionColegio3 & ", " & variables.G_FechaServidor_S_larga & vbCrLf & "LA SECRETARIA" _
                & vbCrLf & vbCrLf & vbCrLf & "Fdo.: Laura Sánchez Ruiz"

            wDoc.Bookmarks.Item("pie").Range.Text = pieFirmaDoc
            ' SaveAs with no arguments saves the opened copy at rutafichero, so the template in
            ' G_PathReportsNET is not changed.
            wDoc.SaveAs()
            wDoc.close()
            wA.quit()


        Catch ex As Exception
            CerrarWord(wA)
            ' The message always names the template path, whatever the actual exception was.
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "Reanudacionobracoade.docx")
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - ImprimirReanudacionRALVOLIX", False)
            respuesta = False
        End Try

        Return respuesta

    End Function

End Class

' Menu handlers on the contracts form that produce documents for the current contract. Each
' handler first picks a destination: by default a new temporary file, replaced by the case file's
' "otros" subfolder when the matching case-file path is set (the cloud path for electronic
' contracts, the desktop path for paper ones). It then hands that path to a generator routine
' chosen by the college province in G_ProvinciaColegio. Exceptions are caught inside each handler
' and logged through AlmacenarERROR instead of being passed on. LibroOrdenesHU fills an existing
' Word document through late-bound COM automation.
Imports System.IO
Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Most generators here receive only R_rutaficherocarpeta, the output folder, together with the
    ''' row index i. GRANADA receives the full file path instead. The province is upper-cased first,
    ''' so "tenerife" also matches. A province with no Case branch produces nothing and shows no
    ''' message.
    ''' </summary>
    Private Sub OficioAyuntamientoPDFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OficioAyuntamientoPDFToolStripMenuItem.Click
        Dim R_rutafichero As String
        Dim R_rutaficherocarpeta As String
        Dim R_Propietario As String = ""
        Dim error_pdf As Boolean = False
        Dim i As Integer

        Try
            R_rutafichero = NuevoFicheroTemporal("pdf")
            ' The default folder is the temporary file's directory plus a trailing separator. It
            ' is used when the selected case-file path is empty.
            R_rutaficherocarpeta = Path.GetDirectoryName(R_rutafichero) & Path.DirectorySeparatorChar
            R_Propietario = ""
            error_pdf = False

            ' Electronic contracts name the file oficio_ayto.pdf and paper contracts name it
            ' OficioAyto.pdf. The folder is created first so the generators can write into it.
            If EsDigital = True Then 'Contrato ELECTRONICO
                If Not L_RutaExpediente_Cloud = "" Then 'AZURE
                    R_rutafichero = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                    If Not Directory.Exists(R_rutafichero & "\otros") Then Directory.CreateDirectory(R_rutafichero & "\otros")
                    R_rutaficherocarpeta = R_rutafichero & "\otros\"
                    R_rutafichero = R_rutafichero & "\otros\" & "oficio_ayto.pdf"
                End If
            Else ' Contratos en Papel
                If Not L_RutaExpediente_Desktop = "" Then 'escritorio
                    R_rutafichero = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
                    If Not Directory.Exists(R_rutafichero & "\otros") Then Directory.CreateDirectory(R_rutafichero & "\otros")
                    R_rutaficherocarpeta = R_rutafichero & "\otros\"
                    R_rutafichero = R_rutafichero & "\otros\" & "OficioAyto.pdf"
                End If
            End If

            Select Case UCase(G_ProvinciaColegio)
                Case "TENERIFE"
                    If oficio_ayto_te_PDF(R_rutaficherocarpeta) = False Then
                        error_pdf = True
                    End If
                Case "CACERES"
                    ' CACERES makes one call per owner row. The owner text has three lines: cell
                    ' 2, then cell 4, then cells 5 and 3 joined by a space. For example, "ANA",
                    ' "C/ MAYOR 1", "10001" and "CACERES" give "ANA", "C/ MAYOR 1" and "10001
                    ' CACERES". A failing row shows an error and the loop moves on to the next
                    ' row.
                    For i = 0 To GridPropietarios.RowCount - 1
                        R_Propietario = Trim(GridPropietarios.Rows(i).Cells(2).Value) & vbCrLf & Trim(GridPropietarios.Rows(i).Cells(4).Value) & vbCrLf & Trim(GridPropietarios.Rows(i).Cells(5).Value & " " & Trim(GridPropietarios.Rows(i).Cells(3).Value))
                        If oficio_ayto_CC_PDF(R_rutaficherocarpeta, R_Propietario, i) = False Then
                            error_pdf = True
                            MsgBox("Se ha generado un error para el propietario: " & R_Propietario, MsgBoxStyle.Critical, "Oficio Ayuntamiento")
                        End If
                    Next
                    ' The success message appears only when no row failed. An empty grid also
                    ' shows it, even though nothing was generated.
                    If error_pdf = False Then
                        MsgBox("Documento generado correctamente", MsgBoxStyle.Information, "Oficio Ayuntamiento")
                    End If
                Case "LA RIOJA"
                    ' For LA RIOJA, the owner text is cell 1 and cell 2 joined by " . ". "B123"
                    ' and "ACME" give "B123 . ACME", and if cell 1 is empty the text starts with "
                    ' . ". A row where both cells are empty is skipped with a warning. This branch
                    ' has no overall success message.
                    For i = 0 To GridPropietarios.RowCount - 1
                        R_Propietario = ""
                        If GridPropietarios.Rows(i).Cells(1).Value <> "" Then
                            R_Propietario = Trim(GridPropietarios.Rows(i).Cells(1).Value)
                        End If
                        If GridPropietarios.Rows(i).Cells(2).Value <> "" Then
                            R_Propietario = R_Propietario & " . " & Trim(GridPropietarios.Rows(i).Cells(2).Value)
                        End If
                        If R_Propietario <> "" Then
                            If oficio_ayto_LA_RIOJA_PDF(R_rutaficherocarpeta, R_Propietario, i) = False Then
                                error_pdf = True
                                MsgBox("Se ha generado un error para el propietario: " & R_Propietario, MsgBoxStyle.Critical, "Oficio Ayuntamiento")
                            End If
                        Else
                            MsgBox("LA PROPIEDAD/CLIENTE DEBE TENER AL MENOS EL CIF Y EL NOMBRE CORRECTOS", vbOKOnly)
                        End If
                    Next
                Case "GRANADA"
                    ' The return value of the GRANADA generator is not checked.
                    oficio_ayto_GR_PDF(R_rutafichero, "Oficio_Ayuntamiento")
                Case "CORDOBA"
                    ' CORDOBA uses only cell 2 of each row. The check after the loop looks only at
                    ' the last row's value. If the last row is empty, the warning is shown twice.
                    ' If the grid is empty, it is shown once.
                    For i = 0 To GridPropietarios.RowCount - 1
                        R_Propietario = ""
                        If GridPropietarios.Rows(i).Cells(2).Value <> "" Then
                            R_Propietario = R_Propietario & Trim(GridPropietarios.Rows(i).Cells(2).Value)
                        End If
                        If R_Propietario <> "" Then
                            If oficio_ayto_CORDOBA_PDF(R_rutaficherocarpeta, R_Propietario, i) = False Then
                                error_pdf = True
                                MsgBox("Se ha generado un error para el propietario: " & R_Propietario, MsgBoxStyle.Critical, "Oficio Ayuntamiento")
                            End If
                        Else
                            MsgBox("LA PROPIEDAD/CLIENTE DEBE TENER AL MENOS EL CIF Y EL NOMBRE CORRECTOS", vbOKOnly)
                        End If
                    Next
                    If R_Propietario = "" Then
                        MsgBox("LA PROPIEDAD/CLIENTE DEBE TENER AL MENOS EL CIF Y EL NOMBRE CORRECTOS", vbOKOnly)
                    End If
            End Select


        Catch ex As Exception
            ' An exception stops any remaining rows. It is logged under this code and no further
            ' message is shown here.
            AlmacenarERROR("Incidencia-315", ex.Message, "fContratos", False)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the other handlers, this one compares the province without UCase, so "BURGOS" must
    ''' match exactly. For every other province a modal C_LibroOrdenes dialog opens with the
    ''' contract identifiers and a reference to this form.
    ''' </summary>
    Private Sub LibroDeÓrdenesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LibroDeÓrdenesToolStripMenuItem.Click
        Dim R_rutafichero As String
        Dim form As C_LibroOrdenes

        Try
            Select Case G_ProvinciaColegio
                Case "BURGOS"
                    R_rutafichero = NuevoFicheroTemporal("pdf")
                    ' Paper contracts always write BURGOS output to the temporary file, because
                    ' only the cloud path is checked.
                    If EsDigital = True Then
                        If Not L_RutaExpediente_Cloud = "" Then 'AZURE
                            R_rutafichero = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                            If Not Directory.Exists(R_rutafichero & "\otros") Then Directory.CreateDirectory(R_rutafichero & "\otros\")
                            R_rutafichero = R_rutafichero & "\otros\LibroOrdenes.pdf"
                        End If
                    End If
                    LibroOrdenesBU(R_rutafichero)
                Case Else
                    form = New C_LibroOrdenes
                    form.L_cncontratoexportacion = L_cncontratoexportacion
                    form.L_ncontrato = L_ncontrato
                    form.LblMensajes.Visible = False
                    form.formcontratos = Me
                    ' ShowDialog blocks until the dialog closes. Any exception it raises is logged
                    ' under Incidencia-144.
                    form.ShowDialog()
            End Select


        Catch ex As Exception
            AlmacenarERROR("Incidencia-144", ex.Message, "fContratos", False)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the document at rutafichero in a new Word instance and overwrites named bookmarks. It
    ''' then saves the document in place and leaves Word visible for the user. Every bookmark used
    ''' here must exist in the document, otherwise Item throws and control goes to the Catch.
    ''' </summary>
    Private Sub LibroOrdenesHU(ByVal rutafichero As String)
        Dim RutaFicheroLibroOrdenes As String
        Dim aPoner As String, Contador As Integer
        Dim numero_colegiado As String = ""
        Dim propietarios As String = ""

        Dim miPalabra As Object, miDoc As Object
        Try

            miPalabra = CreateObject("Word.Application")

            'Abre el fichero       
            miDoc = miPalabra.Documents.open(rutafichero)

            ' numlibro is always written as "000". The contratista bookmarks receive literal
            ' placeholder text.
            miDoc.Bookmarks.Item("numlibro").Range.Text = "000"

            ' The class of work goes on its own line, followed by the address parts separated by
            ' single spaces. Empty parts leave consecutive spaces.
            miDoc.Bookmarks.Item("emplazamiento").Range.Text = ClaseTrabajo.Text & vbCrLf & CnewVia.Text & " " & CnewDireccion.Text & " " & CnewNumero.Text & " " & CnewPortal.Text & " " & CnewEscalera.Text & " " & CnewPiso.Text & " " & CnewPuerta.Text & " " & CodPos.Text & " " & Municipio.Text & " " & Provincia.Text
            If GridPropietarios.Rows.Count > 0 Then
                ' Builds the promotor text from cell 2 of each owner row, joined by " y ". aPoner
                ' is still unset for the first name, so nothing comes before it. "ANA" and "LUIS"
                ' give "ANA y LUIS". With no rows, the promotor bookmark is left as it is.
                For Contador = 1 To GridPropietarios.Rows.Count
                    propietarios = propietarios & aPoner & GridPropietarios.Rows(Contador - 1).Cells(2).Value
                    aPoner = " y "
                Next
                miDoc.Bookmarks.Item("promotor").Range.Text = propietarios
            End If
            miDoc.Bookmarks.Item("contratista1").Range.Text = "contratista1"
            miDoc.Bookmarks.Item("fechainicio").Range.Text = FechaContrato.Text
            miDoc.Bookmarks.Item("nombredirector1").Range.Text = AutorArquitecto.Text

            ' Needs at least one row in GridColegiados. If it is empty, Rows(0) throws and control
            ' goes to the Catch.
            miDoc.Bookmarks.Item("nombrecoordinador").Range.Text = GridColegiados.Rows(0).Cells(2).Value

            miDoc.Bookmarks.Item("titulodirector").Range.Text = RefAutor.Text

            ' Despite its name, numero_colegiado holds the TitulacionColegiado result for the
            ' first colegiado's cell 0. That value goes into titulocoordinador.
            numero_colegiado = TitulacionColegiado(GridColegiados.Rows(0).Cells(0).Value)

            miDoc.Bookmarks.Item("titulocoordinador").Range.Text = numero_colegiado

            miDoc.Bookmarks.Item("fecha").Range.Text = G_ProvinciaColegio & ", a " & G_FechaServidor_S_larga

            miDoc.Bookmarks.Item("contratista2").Range.Text = "contratista2"
            miDoc.Bookmarks.Item("nombredirector2").Range.Text = AutorArquitecto.Text

            ' SaveAs with no arguments saves the document under its current name. Word becomes
            ' visible only after saving, so the user sees the filled document.
            miDoc.SaveAs()
            miPalabra.Visible = True
        Catch ex As Exception
            ' Word is closed only on failure; on success the instance stays open for the user.
            CerrarWord(miPalabra)
            ' The message always shows the template path under G_PathReportsNET, whatever
            ' rutafichero was.
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "LibrOrdenes.docx")
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - LibroOrdenesHU", False)
        End Try

    End Sub
    ''' <summary>
    ''' The destination is chosen the same way as for the office PDF, named LibroOrdenes.pdf. Only
    ''' GRANADA generates anything. Other provinces still create the otros folder when a case-file
    ''' path is set.
    ''' </summary>
    Private Sub LibroDeÓrdenesPDFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LibroDeÓrdenesPDFToolStripMenuItem.Click
        Dim R_rutafichero As String
        Dim L_prov As String

        Try
            R_rutafichero = NuevoFicheroTemporal("pdf")

            If EsDigital = True Then
                If Not L_RutaExpediente_Cloud = "" Then 'AZURE
                    R_rutafichero = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                    If Not Directory.Exists(R_rutafichero & "\otros\") Then Directory.CreateDirectory(R_rutafichero & "\otros\")
                    R_rutafichero = R_rutafichero & "\otros\LibroOrdenes.pdf"
                End If
            Else
                If Not L_RutaExpediente_Desktop = "" Then
                    R_rutafichero = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
                    If Not Directory.Exists(R_rutafichero & "\otros") Then Directory.CreateDirectory(R_rutafichero & "\otros")
                    R_rutafichero = R_rutafichero & "\otros\LibroOrdenes.pdf"
                End If
            End If


            L_prov = UCase(G_ProvinciaColegio)
            Select Case L_prov
                Case "GRANADA"
                    LibroOrdenesPDF(R_rutafichero)
            End Select

        Catch ex As Exception
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos", False)
        End Try
    End Sub
    ''' <summary>
    ''' The designacion_ayto.doc template is copied to the destination for every province, but only
    ''' GRANADA then fills it. Paper contracts always get the temporary .doc, because only the cloud
    ''' path is checked.
    ''' </summary>
    Private Sub DesignaciónAyuntamientoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DesignaciónAyuntamientoToolStripMenuItem.Click
        Dim R_rutafichero As String
        Dim L_prov As String

        Try
            R_rutafichero = NuevoFicheroTemporal("doc")

            If EsDigital = True Then
                If Not L_RutaExpediente_Cloud = "" Then
                    R_rutafichero = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                    If Not Directory.Exists(R_rutafichero & "\otros\") Then Directory.CreateDirectory(R_rutafichero & "\otros\")
                    R_rutafichero = R_rutafichero & "\otros\DesignacionAyto.doc"
                End If
            End If

            ' The copy must come before imprimirDesignacionGR, which receives the path of the
            ' copied file. If the template is missing, the copy throws and the error is logged as
            ' Incidencia-145.
            FileCopy(G_PathReportsNET & "designacion_ayto.doc", R_rutafichero)

            L_prov = UCase(G_ProvinciaColegio)
            Select Case L_prov
                Case "GRANADA"
                    imprimirDesignacionGR(R_rutafichero)
            End Select

        Catch ex As Exception
            AlmacenarERROR("Incidencia-145", ex.Message, "fContratos ", False)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same path logic as the order-book PDF, using DesignacionAyto.pdf, and no
    ''' template is copied. Only GRANADA generates the file.
    ''' </summary>
    Private Sub DesignaciónAyuntamientoPDFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DesignaciónAyuntamientoPDFToolStripMenuItem.Click
        Dim R_rutafichero As String
        Dim L_prov As String

        Try
            R_rutafichero = NuevoFicheroTemporal("pdf")

            If EsDigital = True Then
                If Not L_RutaExpediente_Cloud = "" Then
                    R_rutafichero = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                    If Not Directory.Exists(R_rutafichero & "\otros\") Then Directory.CreateDirectory(R_rutafichero & "\otros\")
                    R_rutafichero = R_rutafichero & "\otros\DesignacionAyto.pdf"
                End If
            Else
                If Not L_RutaExpediente_Desktop = "" Then
                    R_rutafichero = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
                    If Not Directory.Exists(R_rutafichero & "\otros") Then Directory.CreateDirectory(R_rutafichero & "\otros")
                    R_rutafichero = R_rutafichero & "\otros\DesignacionAyto.pdf"
                End If
            End If

            L_prov = UCase(G_ProvinciaColegio)
            Select Case L_prov
                Case "GRANADA"
                    imprimirDesignacionGR_PDF(R_rutafichero)
            End Select

        Catch ex As Exception
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos", False)
        End Try
    End Sub
End Class

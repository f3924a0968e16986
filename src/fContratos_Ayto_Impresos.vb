' Generates the contract form's printed documents for the town hall and offers menu actions for
' correcting visado data. imprimirInicioObras copies a Word template and fills its bookmarks
' through Word automation. The data comes from the colegiado's record, the contract's
' start-of-works movement and the owners grid. The two town-hall menu handlers choose where the
' PDF goes and then call comunicacion_ayto_LE_PDF with "DEO" or "DO". That method builds an A4
' page with iTextSharp and opens it. The other handlers change the visado date or code, save
' through Almacenar and log the change, re-enable visado, or build a folder path for the visado
' resolution document.
Imports System.IO
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Math
Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills the start-of-works letter for one colegiado, where indice is the 1-based row in
    ''' GridColegiados. It returns False only when an exception inside the Try occurs. FileCopy runs
    ''' before the Try, so a failure to copy the template is thrown to the caller instead.
    ''' </summary>
    Private Function imprimirInicioObras(ByVal vRutaFichero As String, ByVal indice As Integer) As Boolean

        Dim FechaPresentado As Date

        Dim ResultadoAccion As Boolean = True
        ' The name is appended straight to the folder, so vRutaFichero must already end with a
        ' separator: "C:\exp\" with indice 2 gives "C:\exp\InicioObras2.doc".
        vRutaFichero = vRutaFichero & "InicioObras" & indice & ".doc"


        FileCopy(G_PathReportsNET & "InicioObras.doc", vRutaFichero)
        ' Declared outside the Try so the Catch can hand the late-bound Word instance to
        ' CerrarWord and avoid leaving the process running.
        Dim objetoWord
        Try

            Dim sqlN As String
            Dim ordenN As SqlCommand

            Dim ObjetoDoc

            Dim tablaMovCONTRATO As DataTable
            tablaMovCONTRATO = New DataTable

            Dim Dr As DataRow

            Dim InicioObras As String
            InicioObras = ""

            Dim fechaT1 As String
            ' Default letter date; it is replaced below only if the contract has a start-of-works
            ' movement with a valid date.
            fechaT1 = FechaContrato.Text

            Dim propietarios As String = ""

            Dim cadena2 As String = ""

            Dim k As Integer

            objetoWord = CreateObject("Word.Application")
            ObjetoDoc = objetoWord.Documents.Open(vRutaFichero)

            sqlN = "SELECT direccion,CP,poblacion,provincia,sociedad FROM colegiados where ccolegiado=@ccolegiado"
            ordenN = New SqlCommand(sqlN, cn)
            ' indice - 1 turns the 1-based argument into the grid row, and Cells(0) supplies the
            ' key matched against ccolegiado.
            ordenN.Parameters.AddWithValue("@ccolegiado", GridColegiados.Rows.Item(indice - 1).Cells(0).Value)

            tablaMovCONTRATO = New DataTable
            tablaMovCONTRATO.Load(ordenN.ExecuteReader)
            tablaMovCONTRATO.TableName = "TABLALECTURA"

            For Each Dr In tablaMovCONTRATO.Rows

                ' An individual's name is rebuilt as given name plus surnames from Cells(2), while
                ' a company uses Cells(2) as it stands and replaces anything already gathered.
                ' With sociedad null no name is written, and the block then begins with the line
                ' break before the address.
                If (Not IsDBNull(Dr("sociedad"))) Then
                    If Not (Dr("sociedad")) Then

                        InicioObras = InicioObras & SacarNombre(GridColegiados.Rows.Item(indice - 1).Cells(2).Value) & " " & SacarApellidos(GridColegiados.Rows.Item(indice - 1).Cells(2).Value)
                    Else
                        InicioObras = GridColegiados.Rows.Item(indice - 1).Cells(2).Value
                    End If

                End If
                ' For an individual the text builds up as name, line break, street, line break,
                ' "postcode town", line break, province. Each null field is skipped along with its
                ' separator.
                If Not IsDBNull(Dr("direccion")) Then
                    InicioObras = InicioObras & vbCrLf & Dr("direccion")
                End If

                If Not IsDBNull(Dr("CP")) Then
                    InicioObras = InicioObras & vbCrLf & Dr("CP")
                End If

                If Not IsDBNull(Dr("poblacion")) Then
                    InicioObras = InicioObras & " " & Dr("poblacion")
                End If
                If Not IsDBNull(Dr("provincia")) Then
                    InicioObras = InicioObras & vbCrLf & Dr("provincia")
                End If

            Next


            tablaMovCONTRATO = Nothing
            ordenN = Nothing

            ' Joins the contract to its movements and keeps only rows named 'FECHA INICIO OBRA'.
            ' The contract number is concatenated into the SQL from L_ncontrato rather than passed
            ' as a parameter.
            sqlN = "SELECT MOV_DENOMINACION,MOV_FECHA FROM contratos,Contrato_Movimientos WHERE MOV_DENOMINACION='FECHA INICIO OBRA' and  ncontrato=mov_ncontrato and NContrato=" & Me.L_ncontrato

            ordenN = New SqlCommand(sqlN, cn)

            tablaMovCONTRATO = New DataTable
            tablaMovCONTRATO.Load(ordenN.ExecuteReader)
            tablaMovCONTRATO.TableName = "TABLALECTURA"
            For Each Dr In tablaMovCONTRATO.Rows
                If Not IsDBNull(Dr("MOV_DENOMINACION")) Then
                    If Not IsDBNull(Dr("MOV_DENOMINACION")) Then

                        ' When several matching movements exist, the last one with a parseable
                        ' date wins. The format is fixed to es-ES: a two-digit day, the literal
                        ' "de", the full Spanish month name, "de", and a four-digit year.
                        If IsDate(Dr("MOV_FECHA")) Then
                            FechaPresentado = CDate(Dr("MOV_FECHA"))
                            fechaT1 = FechaPresentado.ToString("dd \de MMMM \de yyyy", System.Globalization.CultureInfo.CreateSpecificCulture("es-ES"))
                        End If

                    End If
                End If
            Next

            tablaMovCONTRATO = Nothing
            ordenN = Nothing

            cadena2 = ""
            ' Trimmed owner names from Cells(2) are joined with " y ", so owners A and B become "A
            ' y B". An empty grid leaves the bookmark text empty.
            If GridPropietarios.Rows.Count > 0 Then
                For k = 1 To GridPropietarios.Rows.Count
                    propietarios = propietarios & cadena2 & Trim(GridPropietarios.Rows(k - 1).Cells(2).Value)
                    cadena2 = " y "
                Next
            End If
            ' Assigning Range.Text replaces the bookmark's content. Every bookmark named here must
            ' exist in the template, because a missing one raises an error that ends in the Catch
            ' without the file being saved.
            ObjetoDoc.Bookmarks.Item("colegiado").Range.Text = InicioObras
            ObjetoDoc.Bookmarks.Item("propietario").Range.Text = propietarios

            ObjetoDoc.Bookmarks.Item("visado").Range.Text = CodVisado.Text

            ObjetoDoc.Bookmarks.Item("fecha1").Range.Text = fechaT1


            ' The second date shows the colegio's province and the server's long date, not any
            ' date stored on the contract.
            ObjetoDoc.Bookmarks.Item("fecha2").Range.Text = G_ProvinciaColegio & ", " & G_FechaServidor_S_larga

            ' SaveAs with no arguments writes back to the copied path. The document is closed
            ' before Word quits.
            ObjetoDoc.SaveAs()


            ObjetoDoc.close()


            objetoWord.quit()

        Catch ex As Exception
            CerrarWord(objetoWord)
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "InicioObras.doc")
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - imprimirSolicitudHabilitacion", False)
            ResultadoAccion = False
        End Try

        Return ResultadoAccion


    End Function
    ''' <summary>
    ''' Starts from a temporary PDF name and replaces it with the expediente folder only when the
    ''' path for the current mode (cloud when EsDigital, otherwise desktop) is non-empty. The
    ''' "otros" subfolder is created on demand, and the fixed file name is overwritten on every run.
    ''' </summary>
    Private Sub OficioAyuntamientoDirecciónEjecuciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OficioAyuntamientoDirecciónEjecuciónToolStripMenuItem.Click

        Try
            Dim vNombreArchivo As String

            vNombreArchivo = NuevoFicheroTemporal("pdf")
            If EsDigital Then

                If L_RutaExpediente_Cloud <> "" Then
                    vNombreArchivo = L_RutaExpediente_Cloud_Base + L_RutaExpediente_Cloud
                    If Not Directory.Exists(vNombreArchivo + "\otros") Then
                        Directory.CreateDirectory(vNombreArchivo + "\otros")
                    End If
                    vNombreArchivo = vNombreArchivo & "\otros\aytoDireccionEjecucion.pdf"
                End If

            Else
                If L_RutaExpediente_Desktop <> "" Then
                    vNombreArchivo = L_RutaExpediente_Desktop_Base + L_RutaExpediente_Desktop
                    If Not Directory.Exists(vNombreArchivo + "\otros") Then
                        Directory.CreateDirectory(vNombreArchivo + "\otros")
                    End If
                    vNombreArchivo = vNombreArchivo & "\otros\aytoDireccionEjecucion.pdf"
                End If
            End If


            comunicacion_ayto_LE_PDF(vNombreArchivo, "DEO")

        Catch ex As Exception
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - AytoDEO", False)
        End Try


    End Sub
    ''' <summary>
    ''' Same path selection as the direction-of-execution handler, but it writes
    ''' aytoDireccionObra.pdf and asks for the "DO" text.
    ''' </summary>
    Private Sub OficioAyuntamientoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles OficioAyuntamientoToolStripMenuItem1.Click

        Try
            Dim vNombreArchivo As String
            vNombreArchivo = NuevoFicheroTemporal("pdf")
            If EsDigital Then

                If L_RutaExpediente_Cloud <> "" Then
                    vNombreArchivo = L_RutaExpediente_Cloud_Base + L_RutaExpediente_Cloud
                    If Not Directory.Exists(vNombreArchivo + "\otros") Then
                        Directory.CreateDirectory(vNombreArchivo + "\otros")
                    End If
                    vNombreArchivo = vNombreArchivo & "\otros\aytoDireccionObra.pdf"
                End If
            Else
                If L_RutaExpediente_Desktop <> "" Then
                    vNombreArchivo = L_RutaExpediente_Desktop_Base + L_RutaExpediente_Desktop
                    If Not Directory.Exists(vNombreArchivo + "\otros") Then
                        Directory.CreateDirectory(vNombreArchivo + "\otros")
                    End If
                    vNombreArchivo = vNombreArchivo & "\otros\aytoDireccionObra.pdf"
                End If
            End If

            comunicacion_ayto_LE_PDF(vNombreArchivo, "DO")

        Catch ex As Exception
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - AytoDO", False)
        End Try


    End Sub
    ''' <summary>
    ''' Writes the town-hall communication PDF to nombrearchivo. tiposalida must be exactly "DO" or
    ''' "DEO"; any other value leaves the heading and the body sentence empty. The file is opened
    ''' with the system's default program only if building it raised no exception.
    ''' </summary>
    Private Sub comunicacion_ayto_LE_PDF(ByVal nombrearchivo As String, ByVal tiposalida As String)


        Dim writer As PdfWriter = Nothing

        Dim parrafo As Paragraph
        Dim cadena As String
        Dim i As Integer


        Dim document As Document

        Dim resolucion As Boolean = True

        Dim objetoDEP As String = ""

        ' Uses the current thread's culture for the month name and a day without a leading zero,
        ' unlike the fixed es-ES format used in imprimirInicioObras.
        Dim fechaVisado As String = G_ProvinciaColegio & ", " & Format(G_FechaServidor_S, "d \de MMMM \de yyyy")
        Dim Ayuntamiento As String
        Dim texto1 As String
        texto1 = ""
        Dim textoObjeto As String = "Denominación del Encargo: "
        Dim textoDireccion As String = "Emplazamiento: "
        Dim textoLocalidad As String = "Localidad y Municipio: "
        Dim textoPropietario As String = "Promotor (Propiedad): "
        Dim textoAutor As String = "Autor del Proyecto: "
        Dim textoAcreditacion As String = "EL APAREJADOR Y/O ARQUITECTO TÉCNICO "

        Dim texto2, texto3, texto4 As String
        Dim logo As Image

        ' When no municipality is chosen the user is prompted. Cancelling the prompt returns an
        ' empty string, so the addressee line ends in "DE ".
        If cmbAyuntamiento.Text <> "" Then
            Ayuntamiento = cmbAyuntamiento.Text
        Else
            Ayuntamiento = InputBox("Municipio de ", "Municipio de")
        End If

        texto2 = "ILTMO. SR. ALCALDE PRESIDENTE EL EXCMO. AYUNTAMIENTO DE " & UCase(Ayuntamiento)

        resolucion = True
        texto3 = ""
        cadena = ""
        Select Case tiposalida
            Case "DO"
                objetoDEP = "DIRECCIÓN DE OBRA"

                texto1 = " de la Corporación Profesional Ficticia, se hace cargo de la Dirección Facultativa de la obra que se detalla, respecto de la cual se ha practicado el preceptivo visado colegial."

            Case "DEO"
                objetoDEP = "DIRECCIÓN EJECUCIÓN"

                texto1 = " de la Corporación Profesional Ficticia, se hace cargo de la Dirección de Ejecución de la obra que se detalla, respecto de la cual se ha practicado el preceptivo visado colegial."

        End Select


        ' Margins of 36 points, which is half an inch, on every side.
        document = New Document(PageSize.A4, 36, 36, 36, 36)

        Try


            ' FileShare.None with FileMode.Create makes the open fail if the target is already
            ' open elsewhere. The Catch then logs the error and the file is not launched.
            writer = PdfWriter.GetInstance(document, New FileStream(nombrearchivo, FileMode.Create, FileAccess.Write, FileShare.None))

            document.Open()

            ' The header image is placed absolutely, 715 points above the bottom edge of an
            ' 842-point-high A4 page, and scaled to 24%. The blank lines that follow push the
            ' flowing text below it.
            logo = Image.GetInstance(G_PathReportsNET & "EncabezadoGeneralColegio_v1.jpg")
            logo.SetAbsolutePosition(0, 715)
            logo.ScalePercent(24.0F)

            document.Add(logo)

            parrafo = New Paragraph(15, "")
            parrafo.Alignment = Element.ALIGN_JUSTIFIED
            document.Add(parrafo)

            For i = 0 To 4
                document.Add(Chunk.NEWLINE)
            Next i

            texto4 = ""
            If GridColegiados.Rows.Count > 0 Then

                ' Each colegiado appears as "Cells(1) - Cells(2)", joined with " y ". cadena is
                ' reset before it is reused for the owners.
                For i = 1 To GridColegiados.Rows.Count
                    texto4 = texto4 & cadena & GridColegiados.Rows(i - 1).Cells(1).Value & " - " & _
                        GridColegiados.Rows(i - 1).Cells(2).Value
                    cadena = " y "
                Next
            End If

            parrafo = New Paragraph(15, objetoDEP)
            parrafo.Alignment = Element.ALIGN_CENTER
            document.Add(parrafo)
            document.Add(Chunk.NEWLINE)
            document.Add(Chunk.NEWLINE)


            ' texto1 starts with a space, so it follows the names directly after the "D./Dª"
            ' prefix.
            parrafo = New Paragraph(15, "D./Dª " & texto4 & texto1)
            parrafo.Alignment = Element.ALIGN_JUSTIFIED
            document.Add(parrafo)
            document.Add(Chunk.NEWLINE)
            document.Add(Chunk.NEWLINE)


            parrafo = New Paragraph(15, textoObjeto & ClaseTrabajo.Text)
            parrafo.Alignment = Element.ALIGN_JUSTIFIED
            document.Add(parrafo)
            document.Add(Chunk.NEWLINE)

            ' The address parts are joined with single spaces, so empty fields leave extra spaces
            ' in the line.
            parrafo = New Paragraph(15, textoDireccion & CnewVia.Text & " " & CnewDireccion.Text & " " & CnewNumero.Text & " " & CnewPortal.Text & _
                                    " " & CnewEscalera.Text & " " & CnewPiso.Text & " " & CnewPuerta.Text)
            parrafo.Alignment = Element.ALIGN_JUSTIFIED
            document.Add(parrafo)
            document.Add(Chunk.NEWLINE)

            parrafo = New Paragraph(15, textoLocalidad & CodPos.Text & " - " & Municipio.Text & " (" & Provincia.Text & ")")
            parrafo.Alignment = Element.ALIGN_JUSTIFIED
            document.Add(parrafo)
            document.Add(Chunk.NEWLINE)

            cadena = ""
            'COMO PUEDE HABER VARIOS PROPIETARIOS
            'se revisan todos
            For i = 0 To GridPropietarios.RowCount - 1
                texto3 = texto3 & cadena & Trim(GridPropietarios.Rows(i).Cells(2).Value)
                cadena = " y "
            Next

            parrafo = New Paragraph(15, textoPropietario & texto3)
            parrafo.Alignment = Element.ALIGN_JUSTIFIED
            document.Add(parrafo)
            document.Add(Chunk.NEWLINE)

            parrafo = New Paragraph(15, textoAutor & AutorArquitecto.Text)
            parrafo.Alignment = Element.ALIGN_JUSTIFIED
            document.Add(parrafo)

            For i = 0 To 2
                document.Add(Chunk.NEWLINE)
            Next i


            parrafo = New Paragraph(15, fechaVisado)
            parrafo.Alignment = Element.ALIGN_RIGHT
            document.Add(parrafo)
            document.Add(Chunk.NEWLINE)

            parrafo = New Paragraph(15, textoAcreditacion)
            parrafo.Alignment = Element.ALIGN_JUSTIFIED
            document.Add(parrafo)

            For i = 0 To 6
                document.Add(Chunk.NEWLINE)
            Next i

            parrafo = New Paragraph(15, texto2)
            parrafo.Alignment = Element.ALIGN_JUSTIFIED
            document.Add(parrafo)


        Catch ex As Exception
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - OficioAytoPDF", False)
            resolucion = False

        End Try

        ' Runs whether or not the Try failed. Closing the document finishes the PDF and releases
        ' the file before it is launched.
        If writer IsNot Nothing Then writer.Flush()
        document.Close()
        writer = Nothing
        document = Nothing
        If resolucion Then
            System.Diagnostics.Process.Start(nombrearchivo)
        End If


    End Sub

    Private Sub CambiarFechaVisadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CambiarFechaVisadoToolStripMenuItem.Click
        Dim ef As String
        Dim ResultadoAccion As Boolean

        Dim FechaAntigua As String
        FechaAntigua = FechaVisado.Text

        ' Continues only on OK. Cancelling the InputBox returns an empty string, which fails
        ' IsDate and shows "Fecha incorrecta".
        If MsgBoxResult.Ok = MsgBox("¿Desea cambiar la fecha de Visado de este expediente?" & vbCrLf & "¡¡¡ ATENCIÓN !!!, esto puede afectar a comunicacion de información, solo debe realizarlo para 'arreglar' expedientes previos a la migración." & vbCrLf & "¿Desea Continuar? pulse Aceptar", vbOKCancel) Then
            ef = InputBox("Fecha de Visado actual:", "Fecha Visado", FechaVisado.Text)

            If IsDate(ef) Then
                FechaVisado.Text = ef
                ' Almacenar saves the whole form. The change is logged under Incidencia-312 with
                ' the old and new values only when the save reports success; otherwise the text
                ' box keeps the new date anyway.
                ResultadoAccion = Almacenar()
                If ResultadoAccion Then
                    AlmacenarERROR("Incidencia-312", "No error, el usuario cambió la fecha de visado era: " & FechaAntigua & " y ahora es " & ef, "ncontrato: " & L_ncontrato, False)
                End If

            Else
                MsgBox("Fecha incorrecta", vbExclamation)
            End If

        End If

    End Sub

    Private Sub CambiarCódigoDeVisadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CambiarCódigoDeVisadoToolStripMenuItem.Click
        Dim ef As String
        Dim ResultadoAccion As Boolean

        Dim codigoVisadoAntiguo As String
        codigoVisadoAntiguo = CodVisado.Text

        If MsgBoxResult.Ok = MsgBox("¿Desea cambiar el código de Visado de este expediente?" & vbCrLf & "¡¡¡ ATENCIÓN !!!, esto puede afectar a comunicacion de información, solo debe realizarlo para 'arreglar' expedientes previos a la migración." & vbCrLf & "¿Desea Continuar? pulse Aceptar", vbOKCancel) Then
            ef = InputBox("Código de Visado actual:", "Código Visado", CodVisado.Text)

            ' The only check is a length of exactly 12 characters; any content of that length is
            ' accepted and saved.
            If Len(ef) = 12 Then
                CodVisado.Text = ef
                ResultadoAccion = Almacenar()
                If ResultadoAccion Then
                    AlmacenarERROR("Incidencia-312", "No error, el usuario cambió el código del VISADO era: " & codigoVisadoAntiguo & " y ahora es " & ef, "ncontrato: " & L_ncontrato, False)
                End If

            Else
                MsgBox("Código incorrecto", vbExclamation)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Only swaps control visibility so the visado button can be pressed again; no data is changed
    ''' or saved here.
    ''' </summary>
    Private Sub ActivarVisarDeNuevoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ActivarVisarDeNuevoToolStripMenuItem.Click
        cmdVisado.Visible = True
        lblVisado.Visible = False
    End Sub

    Private Sub ResoluciónOtorgamientoVisadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResoluciónOtorgamientoVisadoToolStripMenuItem.Click

        Dim resultado As Boolean
        Dim vNombreArchivo As String
        Try
            vNombreArchivo = NuevoFicheroTemporal("docx")

            ' The cloud branch appends "otros\" with no leading separator, so the cloud base plus
            ' path must already end in one, while the desktop branch adds "\otros\". When the
            ' chosen path is empty, vNombreArchivo keeps the temporary file name from
            ' NuevoFicheroTemporal.
            If EsDigital Then

                If L_RutaExpediente_Cloud <> "" Then
                    vNombreArchivo = L_RutaExpediente_Cloud_Base + L_RutaExpediente_Cloud
                    If Not Directory.Exists(vNombreArchivo & "otros\") Then
                        Directory.CreateDirectory(vNombreArchivo & "otros\")
                    End If
                    vNombreArchivo = vNombreArchivo & "otros\"
                End If
            Else
                If L_RutaExpediente_Desktop <> "" Then
                    vNombreArchivo = L_RutaExpediente_Desktop_Base + L_RutaExpediente_Desktop
                    If Not Directory.Exists(vNombreArchivo & "\otros") Then
                        Directory.CreateDirectory(vNombreArchivo & "\otros")
                    End If
                    vNombreArchivo = vNombreArchivo & "\otros\"
                End If
            End If

            ' Passes the folder and the file name separately. The success message appears only
            ' when the call returns True; exceptions are logged and a failure message is shown.
            resultado = ImprimirResolucionOtorgamientoVisado(vNombreArchivo, "ResolucionOtorgamientoVisado.docx")
            If resultado Then
                MsgBox("Resolución de Otorgamiento de Visado generada correctamente",
                    vbOKOnly + vbInformation,
                    "Resolución")

            End If

        Catch ex As Exception
            AlmacenarERROR("Incidencia-197-1", ex.Message, "fContratos - ResoluciónOtorgamientoVisadoToolStripMenuItem_Click", False)
            MsgBox("No se generó el documento OTORGAMIENTO de Visados")
        End Try

    End Sub

End Class

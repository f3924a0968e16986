' Generates the resumption-of-works letters for the open file. Reanudacion_Obras_Badajoz asks the
' user for the pause and resumption dates and chooses an output folder. It then calls
' ImprimirReanudacionColegiado once per row of GridColegiados, followed by the RALVOLIX, council
' and labour inspectorate generators. ImprimirReanudacionAyto copies a Word template into that
' folder, opens it through late-bound Word automation, and writes form fields and database lookups
' into named bookmarks. Each generator returns a Boolean, and the success message depends only on
' the RALVOLIX, council and inspectorate results.
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.IO

Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nothing is generated unless both dates parse and the file has at least one owner row and one
    ''' professional row; each failed check shows its own warning.
    ''' </summary>
    Private Sub Reanudacion_Obras_Badajoz()
        Dim res As Boolean
        Dim Resultado As Boolean
        Dim ResultadoRALVOLIX As Boolean
        Dim ResultadoAYTO As Boolean
        Dim ResultadoInspeccion As Boolean
        Dim FicheroSalida As String
        Dim fParalizacion As Date
        Dim fReanudacion As Date
        Dim fParalizacionS As String
        Dim fReanudacionS As String
        Dim Colegiados_Enviar As String
        Dim i As Integer

        FicheroSalida = NuevoFicheroTemporal("docx")

        Colegiados_Enviar = ""
        fParalizacionS = ""
        fReanudacionS = ""

        'Entrada de Datos
        fParalizacionS = InputBox("Introducir fecha de paralizacion", "galvaTor", G_FechaServidor_S)

        ' Cancelling either InputBox returns an empty string, which ends the routine without a
        ' message; only non-empty text that is not a date triggers a warning.
        If fParalizacionS <> "" Then
            If IsDate(fParalizacionS) Then
                fReanudacionS = InputBox("Introducir fecha de reanudacion", "galvaTor", G_FechaServidor_S)

                If fReanudacionS <> "" Then
                    If IsDate(fReanudacionS) Then
                        fParalizacion = CDate(fParalizacionS)
                        fReanudacion = CDate(fReanudacionS)
                        ' The parsed dates are reformatted so every letter receives the same
                        ' day/month/year text, with leading zeros added, e.g. day 5 of month 3
                        ' becomes 05/03.
                        fParalizacionS = Format(fParalizacion, "dd/MM/yyyy")
                        fReanudacionS = Format(fReanudacion, "dd/MM/yyyy")

                        ' Digital files go to the cloud folder and paper files to the desktop
                        ' folder; the temporary name from above is kept only when the matching
                        ' path is empty.
                        If EsDigital Then
                            If L_RutaExpediente_Cloud <> "" Then
                                FicheroSalida = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                                If Not Directory.Exists(FicheroSalida & "\otros\") Then
                                    Directory.CreateDirectory(FicheroSalida & "\otros\")
                                End If
                                ' The trailing backslash matters because the generators append
                                ' their file name directly to this path.
                                FicheroSalida = FicheroSalida & "\otros\"
                            End If
                        Else
                            If L_RutaExpediente_Desktop <> "" Then
                                FicheroSalida = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
                                If Not Directory.Exists(FicheroSalida & "\otros") Then
                                    Directory.CreateDirectory(FicheroSalida & "\otros")
                                End If
                                FicheroSalida = FicheroSalida & "\otros\"
                            End If
                        End If

                        If GridPropietarios.Rows.Count > 0 Then
                            If GridColegiados.Rows.Count > 0 Then
                                ' The counter is 1-based: i is passed to the per-professional
                                ' generator as a position, and i - 1 indexes the 0-based grid.
                                For i = 1 To GridColegiados.Rows.Count
                                    Colegiados_Enviar = GridColegiados.Rows(i - 1).Cells(2).Value
                                    Resultado = ImprimirReanudacionColegiado(FicheroSalida, i, fParalizacionS, fReanudacionS, "REANUDACION")
                                Next i
                                ResultadoRALVOLIX = ImprimirReanudacionRALVOLIX(FicheroSalida, fParalizacionS, fReanudacionS, "REANUDACION")

                                ResultadoAYTO = ImprimirReanudacionAyto(FicheroSalida, fParalizacionS, fReanudacionS, "REANUDACION")
                                ' The inspectorate recipient is passed as a fixed two-line text
                                ' split by a line break.
                                ResultadoInspeccion = ImprimirReanudacionInspeccionTrabajo(FicheroSalida, 1, "INSPECCION DE TRABAJO " & vbCrLf & " BADAJOZ ", fParalizacionS, fReanudacionS, "REANUDACION")

                                ' All three results must be True for the confirmation; a failure
                                ' gives no combined message here, since the failing generator
                                ' reports on its own.
                                If ResultadoRALVOLIX And ResultadoAYTO And ResultadoInspeccion Then
                                    MsgBox("Cartas de reanudación de obra generadas correctamente", vbInformation, "Reanudación de obras")
                                End If
                            Else
                                MsgBox("El expediente " & CodExpediente.Text & ", no contiene colegiados para poder realizar el documento de reanudación de obras", vbExclamation, "Reanudación de obras")
                            End If
                        Else
                            MsgBox("El expediente " & CodExpediente.Text & ", no contiene promotores para poder realizar el documento de reanudación de obras", vbExclamation, "Reanudación de obras")
                        End If

                    Else
                        MsgBox("Introduzca una fecha de reanudación válida para poder realizar el documento de reanudación de obras", vbExclamation, "Reanudación de obras")
                    End If
                End If
            Else
                MsgBox("Introduzca una fecha de paralización válida para poder realizar el documento de reanudación de obras", vbExclamation, "Reanudación de obras")
            End If
        End If

    End Sub 'Reanudacion obras BADAJOZ

    ''' <summary>
    ''' Returns True after filling and saving the copied template. On any exception it shows the
    ''' template path, logs the error, closes Word through CerrarWord and returns False. rutafichero
    ''' must end with a path separator. The template must contain the bookmarks direccionayto,
    ''' colegiado, emplazamiento, promotor, expediente, fechaParalizacion and fechaReanudacion, plus
    ''' pie for the BZ and CO prefixes.
    ''' </summary>
    Private Function ImprimirReanudacionAyto(ByVal rutafichero As String, ByVal fechaP As String, ByVal fechaR As String, Optional ByVal documento As String = "REANUDACION") As Boolean
        Dim sqlSein As SqlCommand
        Dim tablaFin As DataTable
        'Declaración de variables Word
        Dim ComponentesPoblacion As String
        Dim oDataRow As DataRow
        Dim ObjWord As Object
        Dim ObjDoc As Object
        Dim continua As Boolean
        Dim DireccionAyto As String
        Dim vmes As String
        Dim rellenoF As String
        Dim strquery As String
        Dim ResultadoB As Boolean
        Dim Titulacion As String
        Dim Separador As String
        Dim obra As String
        Dim NombrePropietario As String

        ResultadoB = True
        Try
            rutafichero = rutafichero & "ReanudacionobraAyto.docx"
            ' The output file is produced by copying the template from G_PathReportsNET, so the
            ' template itself is never opened for editing.
            FileCopy(G_PathReportsNET & "ReanudacionobraAyto.docx", rutafichero)

            tablaFin = New DataTable
            ' TITULACION DEL COLEGIADO ITERANDO CON LOS QUE TENGA UN EXPEDIENTE EN CONCRETO
            Titulacion = ""
            obra = ""
            continua = False
            rellenoF = ""
            Separador = ""

            'crear u objeto word
            ObjWord = CreateObject("Word.Application")
            ' From here on, every document access goes through late-bound Word objects, so a
            ' bookmark name missing from the template raises an exception and the catch block
            ' handles it.
            ObjDoc = ObjWord.Documents.open(rutafichero)

            'Localidad del Ayto.
            If cmbAyuntamiento.Text <> "" Then
                ' A council chosen in cmbAyuntamiento takes precedence; the municipality-based
                ' address is used only when no council text was set.
                DireccionAyto = "Ayuntamiento de " & cmbAyuntamiento.Text & vbCrLf & Provincia.Text
            End If
            If Municipio.Text <> "" AndAlso DireccionAyto = "" Then
                DireccionAyto = "Ayuntamiento de " & Municipio.Text & vbCrLf & CodPos.Text & " " & Municipio.Text & ", " & Provincia.Text
            End If
            ObjDoc.Bookmarks("direccionayto").Range.Text = DireccionAyto

            'COLEGIADO Y COLABORACION Y TIPO
            '_________________________________________________________-
            If GridColegiados.Rows.Count >0
                ' For each professional row, the flags and sex are looked up by the code in column
                ' 0. Example: with two rows, the first with vuAparejador true and sex HOMBRE and
                ' the second with only vuArquitectoTecnico true and another sex, obra becomes
                ' "Aparejador  D. name surnames y Arquitecto Técnico  Dña. name surnames". The
                ' double space comes from Titulacion ending in a space and the honorific starting
                ' with one.
                For j = 1 To  GridColegiados.Rows.Count
                    strquery = "SELECT vuAparejador, vuArquitectoTecnico, vuIngenieroEdificacion, sexo FROM colegiados WHERE ccolegiado=@ccolegiado"
                    sqlSein = New SqlCommand(strquery, cn)
                    sqlSein.Parameters.AddWithValue("@ccolegiado", GridColegiados.Rows(j - 1).Cells(0).Value)
                    tablaFin = New DataTable
                    tablaFin.Load(sqlSein.ExecuteReader)
                    tablaFin.TableName = "TABLALECTURA"
                    ' rellenoF is empty before the first professional and " y " after it, so the
                    ' joiner appears only between entries.
                    obra = obra & rellenoF

                    For Each oDataRow In tablaFin.Rows
                        ' The first true flag wins, in the order Aparejador, Arquitecto Técnico,
                        ' Ingeniero de Edificación; a null flag counts as not set.
                        If Not (IsDBNull(oDataRow("vuAparejador"))) Then
                            If CBool(oDataRow("vuAparejador")) Then
                                Titulacion = "Aparejador "
                                continua = True
                            End If
                        End If

                        If Not continua Then
                            If Not (IsDBNull(oDataRow("vuArquitectoTecnico"))) Then
                                If CBool(oDataRow("vuArquitectoTecnico")) Then
                                    Titulacion = "Arquitecto Técnico "
                                    continua = True
                                End If
                            End If
                        End If

                        If Not continua Then
                            If Not (IsDBNull(oDataRow("vuIngenieroEdificacion"))) Then
                                If CBool(oDataRow("vuIngenieroEdificacion")) Then
                                    Titulacion = "Ingeniero de Edificación "
                                    continua = True
                                End If
                            End If
                        End If

                        ' continua is reset after use so the next database row starts fresh; when
                        ' no flag matched, no title is added even though Titulacion still holds an
                        ' earlier value.
                        If continua Then
                            obra = obra & Titulacion
                            continua = False
                        End If

                        ' Any non-null sex other than HOMBRE (compared in upper case) gives
                        ' "Dña."; a null value adds no honorific.
                        If Not (IsDBNull(oDataRow("sexo"))) Then
                            If UCase(oDataRow("sexo")) = "HOMBRE" Then
                                obra = obra & " D. "
                            Else
                                obra = obra & " Dña. "
                            End If
                        End If
                    Next
                    tablaFin = Nothing
                    sqlSein = Nothing
                    ' The display name is taken from the column 2 text and rebuilt as name then
                    ' surnames through SacarNombre and SacarApellidos.
                    obra = obra & SacarNombre(GridColegiados.Rows(j - 1).Cells(2).Value) & " " & SacarApellidos(GridColegiados.Rows(j - 1).Cells(2).Value)
                    rellenoF = " y "
                Next j
            End If

            ObjDoc.Bookmarks("colegiado").Range.Text = obra
            ' The address parts are joined with fixed separators and only the outer spaces are
            ' trimmed later, so empty parts leave inner fragments such as ", -".
            ComponentesPoblacion = CnewVia.Text & " " & CnewDireccion.Text & ", " & CnewNumero.Text & " " & CnewPiso.Text & "-" & CnewPuerta.Text & " " & CnewPortal.Text & " " & CnewEscalera.Text 'unidirecciones
            vmes = " de " & Municipio.Text & ", " & Provincia.Text 'ubicacion del lugar.
            'emplazamiento
            ObjDoc.Bookmarks("emplazamiento").Range.Text = ClaseTrabajo.Text & " en " & Trim(ComponentesPoblacion) & vmes
            'promotor
            '__________________________________________________________________________________________
            rellenoF = ""
            ' Owner names from column 2 are joined with " y ", e.g. two owners give "A y B".
            If GridPropietarios.Rows.Count > 0 Then
                For i = 1 To GridPropietarios.Rows.Count
                    NombrePropietario = NombrePropietario & rellenoF & GridPropietarios.Rows(i - 1).Cells(2).Value
                    rellenoF = " y "
                Next i
            End If
            ObjDoc.Bookmarks("promotor").Range.Text = NombrePropietario
            'EXPEDIENTE
            '__________________________________________________________________________________________
            ObjDoc.Bookmarks("expediente").Range.Text = CodExpediente.Text
            'FECHA Paralización
            '__________________________________________________________________________________________
            ObjDoc.Bookmarks("fechaParalizacion").Range.Text = fechaP

            'FECHA Reanudación
            '__________________________________________________________________________________________
            ObjDoc.Bookmarks("fechaReanudacion").Range.Text = fechaR


            'Cargo que firma
            Dim prefix As String
            Dim pie As String
            prefix = G_ProvinciaColegio_Prefijo
            ' The signature block depends on the college prefix; for any prefix other than BZ or
            ' CO, the pie bookmark keeps whatever text the template has.
            If prefix = "BZ" Then

                pie = G_PoblacionColegio3 & ", " & G_FechaServidor_S_larga & vbCrLf & "LA SECRETARIA" & vbCrLf & vbCrLf & vbCrLf & "Fdo.: Ana Ruiz Soto"
                ObjDoc.Bookmarks("pie").Range.Text = pie

            ElseIf prefix = "CO" Then

                pie = "Lo que te comunicamos para tu conocimiento y efectos." & vbCrLf & G_ProvinciaColegio & ", " & G_FechaServidor_S_larga & vbCrLf & "POR EL COLEGIO"
                ObjDoc.Bookmarks("pie").Range.Text = pie

            End If

            ' SaveAs with no file name saves the document back to the copied path that was opened
            ' above.
            ObjDoc.SaveAs()
            ObjDoc.close
            ObjWord.quit

        Catch ex As Exception
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "ReanudacionobraAyto.docx")
            ' Word is closed here because an exception skips the normal close and quit calls
            ' above, which would otherwise leave the Word process running.
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - ImprimirReanudacionAyto", False)
            CerrarWord(ObjWord)
            ResultadoB = False
        End Try
        ' The result is assigned through the function name, so False is returned only when the
        ' catch block ran.
        ImprimirReanudacionAyto = ResultadoB

    End Function
End Class

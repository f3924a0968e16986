' Fills the contract note PDF form template with one contract's data, saves it to the given path
' and opens it. The method reads three result sets through the shared connection cn: the contract
' joined to its statistics row, the contract's owners, and the professionals linked to it. Each
' non-null column is written into a named AcroForm field, so those names must match the template
' exactly. The fields are then flattened into plain page content. Paths and the college province
' come from globals. Any exception ends in a message box and is not passed back to the caller.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System.IO
Imports System.Deployment
Imports System.Deployment.Application
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.html
Imports iTextSharp.text.pdf
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports Newtonsoft.Json
Imports System.Web

Partial Module cont_funciones

    ''LO QUE NO SE MANDA COMO PARAMETRO LO CAPTURAMOS DE LAS VARIABLES GLOBALES DECLARADAS

    Public Sub imprimirNotaEncargoGR(ByVal ncontrato As Long, ByVal ficheroDestino As String)
        ' The contract number is copied into c and bound as @ncontrato in all three queries below.
        ' When the contract has no matching rows, the form is still saved, with only the
        ' global-based fields filled.
        Dim c As Long = ncontrato
        Dim rss As DataTable
        Dim cm As SqlCommand
        Dim sq As String
        Dim f As iTextSharp.text.pdf.AcroFields
        Dim lectorPdf As iTextSharp.text.pdf.PdfReader
        Dim stamperPdf As iTextSharp.text.pdf.PdfStamper
        Dim fsDestino As FileStream = Nothing
        Dim fich_pdfOrigen As String
        Dim fich_pdfDestino As String
        Dim ncol As String
        Dim naturalezaJ As String
        Dim Ncolegiados As Integer
        Dim coleg As String
        Dim provc As String
        Dim nomc As String
        Dim dnic As String
        Dim porc As String
        Dim pfac As Integer
        Dim tiporeduccion As String
        Dim indicacionesCOT As String
        Dim fechaActual As Date
        Try
            ' The template path is made by plain concatenation, so G_PathReportsNET must already
            ' end with a path separator.
            fich_pdfOrigen = G_PathReportsNET & "NotaEncargo.pdf"
            fich_pdfDestino = ficheroDestino
            ' A missing or unreadable template throws here, before the destination file is
            ' created.
            lectorPdf = New iTextSharp.text.pdf.PdfReader(fich_pdfOrigen)
            ' FileMode.Create overwrites an existing file at ficheroDestino. The stream stays open
            ' until stamperPdf.Close, or until the Catch block if an error occurs.
            fsDestino = New FileStream(fich_pdfDestino, FileMode.Create)
            stamperPdf = New iTextSharp.text.pdf.PdfStamper(lectorPdf, fsDestino)
            ' AcroFields is the live field collection of the stamped copy. Every SetField call
            ' below changes the output, not the template on disk.
            f = stamperPdf.AcroFields
            ' The implicit inner join needs a row in both contratos and estadistica. Without a
            ' statistics row the loop never runs, and the contract, statistics, place and date
            ' fields all stay blank.
            sq = "select * from contratos, estadistica where ncontrato=@ncontrato and ncontrato=encontrato"
            cm = New SqlCommand(sq, cn)
            cm.Parameters.AddWithValue("@ncontrato", c)
            rss = New DataTable
            rss.TableName = "tablalectura"
            rss.Load(cm.ExecuteReader)
            ' Only one row is expected. If the join returns several, each row overwrites the
            ' fields set by the previous one.
            For Each row As DataRow In rss.Rows
                If Not IsDBNull(row.Item("CodExpediente")) Then
                    f.SetField("NExpediente", row.Item("CodExpediente"))
                End If
                If Not IsDBNull(row.Item("FechaContrato")) Then
                    ncol = CStr(f.SetField("Fecha Contrato", row.Item("FechaContrato")))
                End If
                If Not IsDBNull(row.Item("Representante")) Then
                    f.SetField("Apellidos y nombre (Encargo)", row.Item("Representante"))
                    If Not IsDBNull(row.Item("Representante_CIF")) Then f.SetField("Autor", row.Item("Representante_CIF"))
                End If
                If Not IsDBNull(row.Item("ClaseTrabajo")) Then
                    f.SetField("Tipo de intervención profesional", row.Item("ClaseTrabajo"))
                End If
                If Not IsDBNull(row.Item("Presupuesto")) Then
                    ' The budget is formatted with grouping and two decimals plus a euro sign,
                    ' using the current culture's separators; 1234567.5 becomes 1,234,567.50 €
                    ' under an English culture. ncol keeps this text for the P.E.M field further
                    ' down.
                    ncol = Format(row.Item("Presupuesto"), "##,##0.00 €")
                    f.SetField("PEM", ncol)
                End If
                If Not IsDBNull(row.Item("Norma")) Then
                    f.SetField("Otros parámetros", row.Item("Norma"))
                End If
                If Not IsDBNull(row.Item("CnewVia")) Then
                    f.SetField("Tipo vía", row.Item("CnewVia"))
                End If
                If Not IsDBNull(row.Item("CnewDireccion")) Then
                    f.SetField("Nombre vía", row.Item("CnewDireccion"))
                End If
                If Not IsDBNull(row.Item("CnewNumero")) Then
                    f.SetField("Nº", row.Item("CnewNumero"))
                End If
                If Not IsDBNull(row.Item("CodPos")) Then
                    f.SetField("CP", row.Item("CodPos"))
                End If
                If Not IsDBNull(row.Item("Municipio")) Then
                    f.SetField("Población (OT)", row.Item("Municipio"))
                End If
                If Not IsDBNull(row.Item("Provincia")) Then
                    f.SetField("Provincia (OT)", row.Item("Provincia"))
                End If
                'aún no lo veo muy claro
                If Not IsDBNull(row.Item("AutorArquitecto")) Then
                    f.SetField("Autores (Objeto Trabajo)", row.Item("AutorArquitecto"))
                End If
                If Not IsDBNull(row.Item("Superficie")) Then
                    f.SetField("m2", row.Item("Superficie"))
                End If
                If Not IsDBNull(row.Item("RefAutor")) Then
                    f.SetField("Titulación", row.Item("RefAutor"))
                End If
                'datos honorarios
                If Not IsDBNull(row.Item("Presupuesto")) Then f.SetField("P.E.M", ncol)
                ' The V/R field is filled from the global on every row, whatever the row contains.
                f.SetField("V/R", G_ProvinciaColegio)
                If Not IsDBNull(row.Item("CRegistroEntrada")) Then
                    f.SetField("NReg", row.Item("CRegistroEntrada"))
                End If
                If Not IsDBNull(row.Item("FechaVisado")) Then
                    f.SetField("Fecha visado", row.Item("FechaVisado"))
                End If
                If Not IsDBNull(row.Item("TipoIntervencionProfesional")) Then
                    ' Two-character codes are split across two single-character boxes; "23" gives
                    ' TI1 = "2" and TI2 = "3". A one-character code leaves the second box with an
                    ' empty string, because Mid returns "" past the end.
                    ncol = Mid(row.Item("TipoIntervencionProfesional"), 1, 1)
                    f.SetField("TI1", ncol)
                    ncol = Mid(row.Item("TipoIntervencionProfesional"), 2, 1)
                    f.SetField("TI2", ncol)
                End If
                If Not IsDBNull(row.Item("TipoObra")) Then
                    ncol = Mid(row.Item("TipoObra"), 1, 1)
                    f.SetField("TO1", ncol)
                    ncol = Mid(row.Item("TipoObra"), 2, 1)
                    f.SetField("TO2", ncol)
                End If
                If Not IsDBNull(row.Item("DestinoPrincipal")) Then
                    ncol = Mid(row.Item("DestinoPrincipal"), 1, 1)
                    f.SetField("DP1", ncol)
                    ncol = Mid(row.Item("DestinoPrincipal"), 2, 1)
                    f.SetField("DP2", ncol)
                End If
                If Not IsDBNull(row.Item("NEdificios")) Then
                    f.SetField("Nº EDIFICIOS", row.Item("NEdificios"))
                End If
                If Not IsDBNull(row.Item("NViviendas")) Then
                    f.SetField("Nº VIVIENDAS", row.Item("NViviendas"))
                End If
                If Not IsDBNull(row.Item("SuperTotal")) Then
                    f.SetField("SUPERFICIE TOTAL CONSTRUIDA", row.Item("SuperTotal"))
                End If
                If Not IsDBNull(row.Item("SuperDestVivienda")) Then
                    f.SetField("ASIG. VIVIENDAS", row.Item("SuperDestVivienda"))
                End If
                If Not IsDBNull(row.Item("SuperDestGaraje")) Then
                    f.SetField("ASIG. GARAGE", row.Item("SuperDestGaraje"))
                End If
                If Not IsDBNull(row.Item("SuperDestOtrosUsos")) Then
                    f.SetField("ASIG. OTROS", row.Item("SuperDestOtrosUsos"))
                End If
                If Not IsDBNull(row.Item("EdifSobreNPlantas")) Then
                    f.SetField("EDIF. S/RASANTE", row.Item("EdifSobreNPlantas"))
                End If
                If Not IsDBNull(row.Item("EdifSobreSuperficie")) Then
                    f.SetField("EDIF. S/RASANTE m2", row.Item("EdifSobreSuperficie"))
                End If
                If Not IsDBNull(row.Item("EdifBajoNPlantas")) Then
                    f.SetField("EDIF. B/RASANTE", row.Item("EdifBajoNPlantas"))
                End If
                If Not IsDBNull(row.Item("EdifBajoSuperficie")) Then
                    f.SetField("EDIF. B/RASANTE m2", row.Item("EdifBajoSuperficie"))
                End If
                If Not IsDBNull(row.Item("EdifSobreAltura")) Then
                    f.SetField("Altura edif", row.Item("EdifSobreAltura"))
                End If
                If Not IsDBNull(row.Item("EstudioGeotecnico")) Then
                    ' With Option Strict Off the comparison is late bound. Zero ticks the "No" box
                    ' and any other value ticks the "Yes" box, and only one of the pair is set.
                    ' "Sí" must match the checkbox's on-state in the template or the box will not
                    ' show as checked.
                    If row.Item("EstudioGeotecnico") = 0 Then
                        f.SetField("Casilla de verificación EGN", "Sí")
                    Else
                        f.SetField("Casilla de verificación EGS", "Sí")
                    End If
                End If
                If Not IsDBNull(row.Item("ControlCalidad")) Then
                    If row.Item("ControlCalidad") = 0 Then
                        f.SetField("Casilla de verificación CCN", "Sí")
                    Else
                        f.SetField("Casilla de verificación CCS", "Sí")
                    End If
                End If
                If Not IsDBNull(row.Item("NivelControl")) Then
                    ' The string match is exact. Any value other than these three leaves all three
                    ' level boxes unchecked.
                    Select Case row.Item("NivelControl")
                        Case "Reducido"
                            f.SetField("Casilla de verificación NR", "Sí")
                        Case "Normal"
                            f.SetField("Casilla de verificación NN", "Sí")
                        Case "Alto"
                            f.SetField("Casilla de verificación NA", "Sí")
                    End Select
                End If
                ' Unlike the paired boxes above, this flag drives a single checkbox, writing "No"
                ' or "Sí" into the same field.
                If Not IsDBNull(row.Item("EdifEntreMedianeras")) Then
                    If row.Item("EdifEntreMedianeras") = 0 Then
                        f.SetField("Casilla de verificación SM", "No")
                    Else
                        f.SetField("Casilla de verificación SM", "Sí")
                    End If
                End If
                If Not IsDBNull(row.Item("UsoEdificio")) Then
                    ' Only these three exact values tick a box; any other usage value leaves the
                    ' group empty.
                    Select Case row.Item("UsoEdificio")
                        Case "Venta"
                            f.SetField("Casilla de verificación UV", "Sí")
                        Case "Alquiler"
                            f.SetField("Casilla de verificación UA", "Sí")
                        Case "Autouso"
                            f.SetField("Casilla de verificación UO", "Sí")
                    End Select
                End If
                If Not IsDBNull(row.Item("E_EdificiosColindantes")) Then
                    If row.Item("E_EdificiosColindantes") = 0 Then
                        f.SetField("Casilla de verificación MN", "Sí")
                    Else
                        f.SetField("Casilla de verificación MS", "Sí")
                    End If
                End If
                If Not IsDBNull(row.Item("HonorariosPropiedad")) Then
                    f.SetField("HP", row.Item("HonorariosPropiedad"))
                End If
                ' The flags from here down also use the single-field pattern: zero writes "No",
                ' anything else writes "Sí".
                If Not IsDBNull(row.Item("cchkVO")) Then
                    If row.Item("cchkVO") = 0 Then
                        f.SetField("Casilla de verificación VO", "No")
                    Else
                        f.SetField("Casilla de verificación VO", "Sí")
                    End If
                End If
                If Not IsDBNull(row.Item("Cvctp")) Then
                    If row.Item("Cvctp") = 0 Then
                        f.SetField("Casilla de verificación VE", "No")
                    Else
                        f.SetField("Casilla de verificación VE", "Sí")
                    End If
                End If
                If Not IsDBNull(row.Item("cchkRedap")) Then
                    If row.Item("cchkRedap") = 0 Then
                        f.SetField("Casilla de verificación RAP", "No")
                    Else
                        f.SetField("Casilla de verificación RAP", "Sí")
                    End If
                End If
                If Not IsDBNull(row.Item("Cctp")) Then
                    If row.Item("Cctp") = 0 Then
                        f.SetField("Casilla de verificación CI", "No")
                    Else
                        f.SetField("Casilla de verificación CI", "Sí")
                    End If
                End If
                If Not IsDBNull(row.Item("Observaciones")) Then
                    f.SetField("Observaciones", row.Item("Observaciones"))
                End If

                ' The signing place and date are written inside the row loop, so they are set only
                ' when the contract query returns a row.
                fechaActual = System.DateTime.Now
                f.SetField("Sevilla", G_ProvinciaColegio)
                ' The Date is turned into text with the current culture's short date format. Under
                ' a dd/MM/yyyy format, characters 1-2 give the day and characters 7-10 give the
                ' year. Under another format these positions give other parts of the date.
                f.SetField("A", Mid(fechaActual, 1, 2))
                ' The full month name comes from the current culture and is upper-cased.
                f.SetField("DE", UCase(Format(fechaActual, "MMMM")))
                f.SetField("DE2", Mid(fechaActual, 7, 4))
            Next
            ' A fresh DataTable is used so the owner rows are not mixed with the contract columns
            ' read above.
            rss = Nothing
            rss = New DataTable
            rss.TableName = "tablalectura"
            ' Owners are linked to the contract through CONTRATADOPOR.
            sq = "SELECT Propietarios.* FROM PROPIETARIOS, CONTRATADOPOR WHERE CODPROPIETARIO= CporPROPIETARIO AND  CPorContrato=@ncontrato"
            cm = New SqlCommand(sq, cn)
            cm.Parameters.AddWithValue("@ncontrato", c)
            rss.Load(cm.ExecuteReader)
            'datos del propietario
            f.SetField("Colegio de", G_ProvinciaColegio)
            ' The form has one owner block. With several owners, each row overwrites the fields,
            ' but a null column skips its field, so the output can mix values from different
            ' owners.
            For Each row As DataRow In rss.Rows
                If Not IsDBNull(row.Item("Nombre")) Then
                    f.SetField("Apellidos y nombre", row.Item("Nombre"))
                End If
                If Not IsDBNull(row.Item("Cif")) Then
                    f.SetField("NIF/CIF", row.Item("Cif"))
                End If
                If Not IsDBNull(row.Item("Direccion")) Then
                    f.SetField("Domicilio", row.Item("Direccion"))
                End If
                If Not IsDBNull(row.Item("CP")) Then
                    f.SetField("C.P", row.Item("CP"))
                End If
                If Not IsDBNull(row.Item("municipio")) Then
                    f.SetField("Población", row.Item("municipio"))
                End If
                If Not IsDBNull(row.Item("Provincia")) Then
                    f.SetField("Provincia", row.Item("Provincia"))
                End If
            Next
            rss = Nothing
            rss = New DataTable
            rss.TableName = "tablalectura"
            ' One row per professional on the contract, carrying the contract-level C_GestionCobro
            ' alongside each person's share and registration data.
            sq = "SELECT contratos.C_GestionCobro, contratoscolegiados.Porcentage, colegiados.Nombre, colegiados.DNI, colegiados.Provincia, colegiados.NaturalezaJuridica, colegiados.CColegiadoOficial, colegiados.Acreditado FROM CONTRATOS,CONTRATOSCOLEGIADOS,COLEGIADOS WHERE NContrato=@ncontrato AND NContrato= CNContrato AND  CCColegiado= CColegiado"
            cm = New SqlCommand(sq, cn)
            cm.Parameters.AddWithValue("@ncontrato", c)
            rss.Load(cm.ExecuteReader)
            ' This counter both numbers the form slots (NC1, NC2, NC3 and so on) and decides when
            ' rows overflow into the free-text field.
            Ncolegiados = 1
            ' This header starts the overflow text, which only reaches the form once a fourth
            ' professional appears.
            indicacionesCOT = "Otros Técnicos Intervinientes:" & vbCrLf
            For Each rowColegiado As DataRow In rss.Rows
                coleg = ""
                provc = ""
                nomc = ""
                dnic = ""
                porc = ""
                naturalezaJ = ""
                tiporeduccion = ""
                pfac = 0
                ' CColegiadoOficial, Nombre, DNI, Porcentage and C_GestionCobro are converted
                ' without a DBNull check. A null in any of them throws and ends in the Catch
                ' block, after the file has already been created.
                coleg = rowColegiado.Item("CColegiadoOficial")
                If IsDBNull(rowColegiado.Item("Provincia")) Then
                    provc = ""
                Else
                    provc = rowColegiado.Item("Provincia")
                End If
                nomc = rowColegiado.Item("Nombre")
                dnic = rowColegiado.Item("DNI")
                porc = rowColegiado.Item("Porcentage")
                If IsDBNull(rowColegiado.Item("NaturalezaJuridica")) Then
                    naturalezaJ = "Libre"
                Else
                    Select Case rowColegiado.Item("NaturalezaJuridica")
                        Case "Libre"
                            naturalezaJ = rowColegiado.Item("NaturalezaJuridica")
                        Case "Asalariado", "Contratado"
                            naturalezaJ = rowColegiado.Item("NaturalezaJuridica")
                        Case "Funcionario"
                            naturalezaJ = rowColegiado.Item("NaturalezaJuridica")
                    End Select
                End If
                pfac = rowColegiado.Item("C_GestionCobro")

                ' The form has three numbered professional slots. The fourth and later rows are
                ' appended as text lines instead.
                If Ncolegiados <= 3 Then
                    f.SetField("NC" & Ncolegiados, rowColegiado.Item("CColegiadoOficial"))
                    ' With no province on record, the slot gets the college province only when
                    ' Acreditado is "Residente" or "No Residente"; otherwise the C field stays
                    ' empty.
                    If IsDBNull(rowColegiado.Item("Provincia")) Then
                        If rowColegiado.Item("Acreditado") = "Residente" Or rowColegiado.Item("Acreditado") = "No Residente" Then
                            f.SetField("C" & Ncolegiados, G_ProvinciaColegio)
                        End If
                    Else
                        f.SetField("C" & Ncolegiados, rowColegiado.Item("Provincia"))
                    End If
                    f.SetField("AN" & Ncolegiados, rowColegiado.Item("Nombre"))
                    f.SetField("NIF" & Ncolegiados, rowColegiado.Item("DNI"))
                    f.SetField("%" & Ncolegiados, rowColegiado.Item("Porcentage"))
                    ' A null legal nature is treated as self-employed and ticks the L box. Other
                    ' values outside the listed cases tick none of the three boxes.
                    If IsDBNull(rowColegiado.Item("NaturalezaJuridica")) Then
                        f.SetField("Casilla de verificación L" & Ncolegiados, "Sí")
                    Else
                        Select Case rowColegiado.Item("NaturalezaJuridica")
                            Case "Libre"
                                f.SetField("Casilla de verificación L" & Ncolegiados, "Sí")
                            Case "Asalariado", "Contratado"
                                f.SetField("Casilla de verificación A" & Ncolegiados, "Sí")
                            Case "Funcionario"
                                f.SetField("Casilla de verificación F" & Ncolegiados, "Sí")
                        End Select
                    End If
                    ' The raw C_GestionCobro value is passed straight to the checkbox, so its text
                    ' must equal the box's export value for the box to show as checked.
                    f.SetField("Casilla de verificación GC" & Ncolegiados, rowColegiado.Item("C_GestionCobro"))
                Else
                    ' Each extra professional adds one line in the form "registration - name - ID
                    ' - province - share %". The whole accumulated text is rewritten into the
                    ' field on every pass, so the last pass leaves the full list.
                    indicacionesCOT = indicacionesCOT & coleg & " - " & nomc & " - " & dnic & " - " & provc & " - " & porc & " %" & vbCrLf
                    f.SetField("Otras indicaciones", indicacionesCOT)
                End If

                ' The counter grows for every row, including overflow rows, so the slot numbers
                ' never restart.
                Ncolegiados = Ncolegiados + 1
            Next
            ' Flattening and Close must come after every SetField call. Close writes the finished
            ' document, and flattening turns the fields into static page content that can no
            ' longer be edited.
            stamperPdf.FormFlattening = True : stamperPdf.Close()
            ' The saved file is opened with whatever program the system associates with PDFs. If
            ' that fails, the file has already been written and only the error message follows.
            System.Diagnostics.Process.Start(ficheroDestino)
        Catch ex As Exception
            ' Each object is released only if it was created, since the failure may happen before
            ' the reader or the stream exists. Disposing the stream leaves any partly written file
            ' at the destination path.
            If fsDestino IsNot Nothing Then fsDestino.Dispose()
            If lectorPdf IsNot Nothing Then lectorPdf.Close()
            ' The error is reported only to the user. The method returns normally, so the caller
            ' cannot tell whether the PDF was produced.
            MessageBox.Show("no funciona: " & ex.Message)
        End Try
    End Sub


End Module

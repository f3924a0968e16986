' Fills a PDF form template with one contract's data and writes the result to a chosen path. Three
' queries run in sequence against the shared connection `cn`: the contract row, its owners, and
' its linked professionals. Each query fills a group of named AcroForm fields. The form is then
' flattened and saved, and the file is opened. All work goes through one stamper, which must be
' closed before the output file is complete.
Imports System.IO
Imports System.Linq
Imports System.Diagnostics
Imports System.Data.SqlClient
Imports System.Deployment.Application
Imports Newtonsoft.Json
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.xmp
Partial Module cont_funciones

    Public Sub Ayto_NotaEncargoCR(ncontrato As Long, RutaDestino As String)

        Dim coddoc As Long = ncontrato
        Dim ficheroEntrada, ficheroSalida As String
        Dim cn1 As SqlClient.SqlCommand
        Dim dt As DataTable
        Dim temp As String
        Dim reader As PdfReader = Nothing
        Dim fs As FileStream = Nothing
        Try

            ' The template is read from `G_PathReportsNET` on every call, so that folder must hold
            ' the file.
            ficheroEntrada = G_PathReportsNET & "plantilla_ayto.pdf"
            ficheroSalida = RutaDestino
            temp = ficheroSalida

            reader = New PdfReader(ficheroEntrada)
            ' FileMode.Create overwrites any file already at the destination path.
            fs = New FileStream(temp, FileMode.Create)
            Dim stamper As PdfStamper = New PdfStamper(reader, fs)
            Dim form As AcroFields = stamper.AcroFields

            Dim strql = "select * from contratos where ncontrato=" & coddoc

            cn1 = New SqlCommand(strql, cn)
            dt = New DataTable
            dt.TableName = "tablalectura"
            dt.Load(cn1.ExecuteReader)
            ' If several rows match, each one overwrites the same fields, so the last row's values
            ' remain; if none match, these fields stay as in the template.
            For Each row As DataRow In dt.Rows
                Dim cadena As String
                If Not IsDBNull(row("FechaContrato")) Then cadena = form.SetField("fentrada", row("FechaContrato"))
                If Not IsDBNull(row("CodExpediente")) Then form.SetField("numentrada", row("CodExpediente"))

                If Not IsDBNull(row("Representante")) Then form.SetField("nombrere", row("Representante"))
                If Not IsDBNull(row("Representante_CIF")) Then form.SetField("nifre", row("Representante_CIF"))
                If Not IsDBNull(row("ClaseTrabajo")) Then form.SetField("trabajo", row("ClaseTrabajo"))

                If Not IsDBNull(row("Norma")) Then form.SetField("tarifa", row("Norma"))

                cadena = ""
                If Not IsDBNull(row("CnewVia")) Then cadena = cadena & row("CnewVia")
                If Not IsDBNull(row("CnewDireccion")) Then cadena = cadena & " " & row("CnewDireccion")
                ' This field is always set, even to an empty string; when only the address is
                ' present the text starts with a space.
                form.SetField("emplazamiento", cadena)
                If Not IsDBNull(row("CnewNumero")) Then form.SetField("emplanum", row("CnewNumero"))
                If Not IsDBNull(row("CodPos")) Then form.SetField("cpt", row("CodPos"))

                If Not IsDBNull(row("Municipio")) Then
                    form.SetField("municipiot", row("Municipio"))
                    form.SetField("municipiot2", row("Municipio"))
                End If
                If Not IsDBNull(row("Provincia")) Then form.SetField("provinciat", row("Provincia"))

                If Not IsDBNull(row("AutorArquitecto")) Then form.SetField("autor", row("AutorArquitecto"))
                If Not IsDBNull(row("RefAutor")) Then form.SetField("titulacion", row("RefAutor"))

                If Not IsDBNull(row("Superficie")) Then form.SetField("superficie", row("Superficie"))
                If Not IsDBNull(row("Volumen")) Then form.SetField("volumen", row("Volumen"))
                If Not IsDBNull(row("Presupuesto")) Then
                    ' The amount is formatted with current-culture grouping and decimal
                    ' separators, so 1234.5 becomes "1,234.50 €" under an English culture.
                    cadena = Format(row("Presupuesto"), "##,##0.00 €")
                    form.SetField("pem", cadena)
                End If
                Dim fx As Date = Date.Now

                ' The date is turned into text using the current culture; under a dd/MM/yyyy
                ' pattern, characters 1–2 give the day and 7–10 the year.
                form.SetField("F02", Mid(fx, 1, 2))
                form.SetField("F03", UCase(Format(fx, "MMMM")))
                form.SetField("F04", Mid(fx, 7, 4))
            Next

            dt = Nothing
            dt = New DataTable
            dt.TableName = "tablalectura"
            strql = "SELECT Propietarios.* FROM PROPIETARIOS, CONTRATADOPOR WHERE CODPROPIETARIO= CporPROPIETARIO AND  CPorContrato=" & coddoc

            cn1 = New SqlCommand(strql, cn)
            dt.Load(cn1.ExecuteReader)
            Dim cadena1 As String

            cadena1 = ""
            ' Owner fields have no index, so with several owners only the last row's values
            ' remain.
            For Each row As DataRow In dt.Rows


                If Not IsDBNull(row("Nombre")) Then form.SetField("nombrep", row("Nombre"))
                If Not IsDBNull(row("Cif")) Then form.SetField("nifp", row("Cif"))
                If Not IsDBNull(row("Direccion")) Then form.SetField("domiciliop", row("Direccion"))
                If Not IsDBNull(row("CP")) Then form.SetField("cpp", row("CP"))
                If Not IsDBNull(row("municipio")) Then form.SetField("municipiop", row("municipio"))
                If Not IsDBNull(row("Provincia")) Then form.SetField("provinciap", row("Provincia"))

            Next

            Dim Contador As Integer

            dt = Nothing
            dt = New DataTable
            dt.TableName = "tablalectura"
            strql = "SELECT contratos.C_GestionCobro, contratoscolegiados.Porcentage, colegiados.Nombre, colegiados.DNI, colegiados.Provincia, colegiados.Sociedad, colegiados.CColegiadoOficial FROM CONTRATOS,CONTRATOSCOLEGIADOS,COLEGIADOS WHERE NContrato=" & coddoc & " AND NContrato= CNContrato AND  CCColegiado= CColegiado"

            cn1 = New SqlCommand(strql, cn)
            dt.Load(cn1.ExecuteReader)

            ' A single counter serves both company slots (soc/nsoc/nifsoc) and individual slots
            ' (col/ncol/nifcol/por), so at most three professionals fill slots 1–3 in row order.
            Contador = 1

            For Each row As DataRow In dt.Rows
                ' Rows with a null Sociedad are skipped without using up a slot number.
                If Not IsDBNull(row("Sociedad")) Then
                    If Contador <= 3 Then
                        ' A true flag fills the company fields, which take no percentage;
                        ' otherwise the individual fields, including the percentage, are filled.
                        If CBool(row("Sociedad")) Then
                            If Not IsDBNull(row("Nombre")) Then form.SetField("soc" & Contador, row("Nombre"))
                            If Not IsDBNull(row("CColegiadoOficial")) Then form.SetField("nsoc" & Contador, row("CColegiadoOficial"))
                            If Not IsDBNull(row("DNI")) Then form.SetField("nifsoc" & Contador, row("DNI"))
                        Else
                            If Not IsDBNull(row("Nombre")) Then form.SetField("col" & Contador, row("Nombre"))
                            If Not IsDBNull(row("CColegiadoOficial")) Then form.SetField("ncol" & Contador, row("CColegiadoOficial"))
                            If Not IsDBNull(row("DNI")) Then form.SetField("nifcol" & Contador, row("DNI"))
                            If Not IsDBNull(row("Porcentage")) Then form.SetField("por" & Contador, row("Porcentage"))
                        End If
                        Contador = Contador + 1
                    End If
                End If
            Next

            ' Flattening turns the fields into static page content, so the output can no longer be
            ' edited as a form.
            stamper.FormFlattening = True
            ' Closing the stamper writes the finished PDF to the stream, so it must happen before
            ' the file is opened.
            stamper.Close()
            ' Opens the output with whatever application the system associates with PDF files.
            Process.Start(ficheroSalida)
        Catch ex As Exception
            ' Any failure is only shown to the user and the method returns normally, so the
            ' destination file may be left incomplete.
            MessageBox.Show("no funciona: " & ex.Message)
        Finally
            ' Runs in Finally, so the reader and stream are handed over for closing on both
            ' success and failure.
            CerrarSello(reader, Nothing, fs)
        End Try

    End Sub
End Module

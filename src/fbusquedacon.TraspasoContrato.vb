' Copies one contract read through the cnExtranet connection into the CONTRATOS tables reached
' through cn. On success it marks the source contract as exported; on failure it removes the
' partial copy. Traspasar_Contrato_V2 works in four stages, and each stage builds a fresh
' schema-only DataSet and SqlCommandBuilder: first the contract row, then its estadistica rows,
' then its CONTRATOSCOLEGIADOS rows, and last its owners in PROPIETARIOS and Contratadopor. A
' stage runs only while the flags of all earlier stages are still True, and every child row is
' keyed by numeroMaximoContrato, the new NCONTRATO chosen in the first stage. Failures that don't
' stop a stage collect in MensajeError, which is logged at the end; when the transfer failed, the
' presenting colegiado may also be offered an email.
Imports System.IO 'StreamReader
Imports System.Data.SqlClient

Imports ClosedXML.Excel
Imports System.Linq
Partial Public Class fbusquedacon
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Registro is the source contract. Its ncontrato value is the key for every read through
    ''' cnExtranet and for the final status update there. Any column read from it that is missing or
    ''' badly typed throws inside the first Try, which clears Grabado and ends in the rollback
    ''' branch. The function returns True only when all four stage flags are still True.
    ''' </summary>
    Private Function Traspasar_Contrato_V2(ByVal Registro As DataRow) As Boolean

        Dim Cadena As String = ""
        Dim ExpedienteColegio As String = ""
        Dim ExpedienteDigital As String = ""
        ' Collects failures that don't stop anything, such as statements whose LanzarSQL result is
        ' negative, across all stages. It is only logged and reported at the end.
        Dim MensajeError As String = ""
        ' Notes are mostly prepended, so a note added later in the code appears higher in the
        ' saved text. The presenter line from the colegiado lookup is appended instead.
        Dim ObservacionesContrato As String = ""
        Dim RutaCloud As String = ""

        Dim cnewvia As String = ""

        Dim NcontratoExportacion As Long = 0
        Dim NExpedienteCol As Long = 0
        Dim Presupuesto As Double = 0
        Dim Todo_OK As Boolean = False

        Dim dsCn As New DataSet
        Dim sqlDataAdapter_Cn As New SqlClient.SqlDataAdapter
        Dim sqlCmd As SqlCommandBuilder

        Dim FilaDestino5 As DataRow

        'Montar cadena
        Cadena = "SELECT * FROM CONTRATOS WHERE 1=0"
        ' The 1=0 filter returns the CONTRATOS column layout with no rows. That gives Rows.Add a
        ' correctly shaped empty row and gives SqlCommandBuilder the columns it needs for its
        ' INSERT.
        sqlDataAdapter_Cn = New SqlClient.SqlDataAdapter(Cadena, cn)
        sqlDataAdapter_Cn.Fill(dsCn, "Destino_Contratos")
        sqlCmd = New SqlClient.SqlCommandBuilder(sqlDataAdapter_Cn)
        ' Only an insert command is generated, because this stage only adds rows; Update sends
        ' each added row through it.
        sqlDataAdapter_Cn.InsertCommand = sqlCmd.GetInsertCommand()

        ' Grabado tracks the first stage and starts True. The catch of the main Try sets it False,
        ' and so does a failed client lookup. Either way every later stage is skipped and the
        ' function ends in the rollback branch.
        Dim Grabado As Boolean = False
        Dim NumeroContrato As Long = 0
        Dim anocontrato As String = ""

        anocontrato = ""
        Grabado = True
        Dim contador As Integer
        Dim codigoOficial, nombreColegiado As String

        ' This becomes the new NCONTRATO in the destination and is assigned just before the first
        ' Update. If the first stage throws before that point, it stays 0, and 0 is what the
        ' rollback call at the end receives.
        Dim numeroMaximoContrato As Long = 0


        Dim query_Norma, Provincia, prx, NRegistro As String


        Try

            ' CType throws on a DBNull or non-numeric ncontrato. Because this is inside the Try,
            ' such a contract is only logged and rolled back.
            NumeroContrato = CType(Registro("ncontrato"), Long)

            ' Calling Rows.Add with no values creates an empty row, adds it to the schema-only
            ' table, and returns it for filling.
            FilaDestino5 = dsCn.Tables("Destino_Contratos").Rows.Add
            ' Numeric and flag defaults are written first. A source field that is null is then
            ' skipped below, so the stored value is 0 or False instead of DBNull.
            FilaDestino5("Presupuesto") = 0
            FilaDestino5("Volumen") = 0
            FilaDestino5("Superficie") = 0
            ' AnioVisado and anocontrato start as the year of the server date. A long enough
            ' CODEXPEDIENTE replaces the year further down.
            FilaDestino5("AnioVisado") = Year(G_FechaServidor_S)
            anocontrato = Year(G_FechaServidor_S)
            FilaDestino5("FHonorarios") = 0
            FilaDestino5("Honorarios") = 0
            FilaDestino5("HonorariosPropiedad") = 0
            FilaDestino5("IRPF") = 0
            FilaDestino5("CobDesplazamientos") = 0
            FilaDestino5("C_GestionCobro") = False
            FilaDestino5("delegacion") = "0"
            ' The source contract number is kept on the new row as its link back to the submitted
            ' contract.
            FilaDestino5("CNContratoExportacion") = Registro("ncontrato")


            ' ExpedienteColegio keeps the new expediente code. At the end it is written back to
            ' the source contract as CODVISADO, in both the success branch and the rollback
            ' branch.
            FilaDestino5("CodExpediente") = fCONTRATOS.CalcularCodigo("EXPEDIENTE")
            ExpedienteColegio = CStr(FilaDestino5("CodExpediente"))

            FilaDestino5("cCodigoObra") = fCONTRATOS.CalcularCodigo("OBRA")

            FilaDestino5("FechaContrato") = G_FechaServidor_S


            ' The row is flagged as exported, and the source ESTADO is kept in CESTADODIGITAL.
            FilaDestino5("CESTADOEXPORTACION") = 1
            FilaDestino5("CESTADODIGITAL") = Registro("ESTADO")
            Dim SituacionProfesional As Integer = CType(Registro("ESTADO"), Integer)

            FilaDestino5("VISAR") = False

            'Recuperando el código de Obra Oficial del colegiado

            If Not IsDBNull(Registro("CODEXPEDIENTE")) Then
                ' Only codes longer than 7 characters are stored and give a year, taken from
                ' characters 4 to 7 of the trimmed code. Example: "ABC2024001" gives anocontrato
                ' "2024".
                If Len(Registro("CODEXPEDIENTE")) > 7 Then
                    FilaDestino5("CNContratoExportacion2") = Trim(Registro("CODEXPEDIENTE"))
                    'Recuperar el Año
                    anocontrato = Mid(Trim(Registro("CODEXPEDIENTE")), 4, 4)
                End If
                ' This runs for any non-null CODEXPEDIENTE. A short code therefore stores
                ' anocontrato, which still holds the server year, as AnioVisado.
                FilaDestino5("AnioVisado") = anocontrato
            End If

            ' Builds the digital expediente label from "D-", anocontrato, a slash and the source
            ' contract number formatted by PonerrellenocadIzq with width 5 and "0". The label is
            ' used in the movement entry, the error logs and the email.
            ExpedienteDigital = "D-" & anocontrato & "/" & PonerrellenocadIzq(CStr(NumeroContrato), 5, "0")

            If Not IsDBNull(Registro("FechaFin")) Then FilaDestino5("FechaFin") = Registro("FechaFin")
            If Not IsDBNull(Registro("FechaFin")) Then FilaDestino5("FechaFin") = Registro("FechaFin")
            If Not IsDBNull(Registro("Tipo")) Then FilaDestino5("Tipo") = Registro("Tipo")


            'El colegiado solicita adelantar el 20% de la obra PARA obras oficiales    
            If Not IsDBNull(Registro("diezsrc")) Then
                ' A True diezsrc adds a note; the flag itself is copied only for ALICANTE further
                ' down.
                If CBool(Registro("diezsrc")) = True Then
                    ObservacionesContrato = "- EL COLEGIADO SOLICITA ADELANTAR EL 20% DE LA OBRA OFICIAL " & vbCrLf & ObservacionesContrato
                End If
            End If

            If Not IsDBNull(Registro("Representante")) Then FilaDestino5("Representante") = Registro("Representante")
            If Not IsDBNull(Registro("Representante_CIF")) Then FilaDestino5("Representante_CIF") = Registro("Representante_CIF")

            If Not IsDBNull(Registro("ClaseTrabajo")) Then FilaDestino5("ClaseTrabajo") = Registro("ClaseTrabajo")
            If Not IsDBNull(Registro("Viviendas")) Then FilaDestino5("Viviendas") = Registro("Viviendas")
            If Not IsDBNull(Registro("Municipio")) Then FilaDestino5("Municipio") = Registro("Municipio")
            If Not IsDBNull(Registro("Provincia")) Then FilaDestino5("Provincia") = Registro("Provincia")
            If Not IsDBNull(Registro("CodPos")) Then FilaDestino5("CodPos") = Registro("CodPos")

            ' Each address part is copied to its own column and also appended to cnewvia with a
            ' label when it isn't blank. Example: via "CALLE", dirección "MAYOR", número "3" and
            ' piso "2" give "CALLE MAYOR ,N 3 ,PISO 2".
            If Not IsDBNull(Registro("cnewvia")) Then
                FilaDestino5("cnewvia") = Registro("cnewvia")
                If Not Trim(Registro("cnewvia")) = "" Then cnewvia = Registro("cnewvia")
            End If
            If Not IsDBNull(Registro("Cnewdireccion")) Then
                FilaDestino5("Cnewdireccion") = Registro("Cnewdireccion")
                If Not Trim(Registro("Cnewdireccion")) = "" Then cnewvia = cnewvia & " " & Registro("Cnewdireccion")
            End If
            If Not IsDBNull(Registro("cnewnumero")) Then
                FilaDestino5("cnewnumero") = Registro("cnewnumero")
                If Not Trim(Registro("cnewnumero")) = "" Then cnewvia = cnewvia & " ,N " & Registro("cnewnumero")
            End If
            If Not IsDBNull(Registro("cnewpiso")) Then
                FilaDestino5("cnewpiso") = Registro("cnewpiso")
                If Not Trim(Registro("cnewpiso")) = "" Then cnewvia = cnewvia & " ,PISO " & Registro("cnewpiso")
            End If
            If Not IsDBNull(Registro("cnewpuerta")) Then
                FilaDestino5("cnewpuerta") = Registro("cnewpuerta")
                If Not Trim(Registro("cnewpuerta")) = "" Then cnewvia = cnewvia & " ,PUERTA " & Registro("cnewpuerta")
            End If
            If Not IsDBNull(Registro("cnewescalera")) Then
                FilaDestino5("cnewescalera") = Registro("cnewescalera")
                If Not Trim(Registro("cnewescalera")) = "" Then cnewvia = cnewvia & " ,ESCALERA " & Registro("cnewescalera")
            End If
            If Not IsDBNull(Registro("cnewportal")) Then
                FilaDestino5("cnewportal") = Registro("cnewportal")
                If Not Trim(Registro("cnewportal")) = "" Then cnewvia = cnewvia & " ,PORTAL " & Registro("cnewportal")
            End If

            ' Right keeps the last 150 characters. For a 170-character address the first 20
            ' characters are dropped, so the street name is lost before the number and floor.
            If Not cnewvia = "" Then FilaDestino5("Emplazamiento") = Microsoft.VisualBasic.Right(cnewvia, 150)


            If Not IsDBNull(Registro("FHonorarios")) Then FilaDestino5("FHonorarios") = Registro("FHonorarios")
            If Not IsDBNull(Registro("RefAutor")) Then FilaDestino5("RefAutor") = Registro("RefAutor")
            If Not IsDBNull(Registro("AutorArquitecto")) Then FilaDestino5("AutorArquitecto") = Registro("AutorArquitecto")

            If Not IsDBNull(Registro("Superficie")) Then FilaDestino5("Superficie") = Registro("Superficie")
            If Not IsDBNull(Registro("Volumen")) Then FilaDestino5("Volumen") = Registro("Volumen")
            If Not IsDBNull(Registro("Norma")) Then FilaDestino5("Norma") = Registro("Norma")
            ' Presupuesto is kept locally because the statistics stage passes it to
            ' ConvertirTarifa_Asturias.
            If Not IsDBNull(Registro("Presupuesto")) Then
                FilaDestino5("Presupuesto") = Registro("Presupuesto")
                Presupuesto = Registro("Presupuesto")
            End If


            If Not IsDBNull(Registro("CIP")) Then FilaDestino5("CIP") = Registro("CIP")
            If Not IsDBNull(Registro("CobVisado")) Then FilaDestino5("CobVisado") = Registro("CobVisado")
            If Not IsDBNull(Registro("Banco")) Then FilaDestino5("Banco") = Registro("Banco")
            If Not IsDBNull(Registro("CuotaBanco")) Then FilaDestino5("CuotaBanco") = Registro("CuotaBanco")
            If Not IsDBNull(Registro("TramitacionExpediente")) Then FilaDestino5("TramitacionExpediente") = Registro("TramitacionExpediente")
            If Not IsDBNull(Registro("Honorarios")) Then FilaDestino5("Honorarios") = Registro("Honorarios")
            If Not IsDBNull(Registro("HonorariosPropiedad")) Then FilaDestino5("HonorariosPropiedad") = Registro("HonorariosPropiedad")
            ' The requested withholding reaches the contract only as a note, and only when the
            ' value is numeric and above 0. Example: 15 gives "… Retención del 15%".
            If Not IsDBNull(Registro("IRPF")) Then
                Registro("IRPF") = Registro("IRPF")
                If IsNumeric(Registro("IRPF")) Then
                    If Registro("IRPF") > 0 Then ObservacionesContrato = "El Colegiado solicita PORCENTAJE de Retención del " & Registro("IRPF") & "%" & vbCrLf & ObservacionesContrato
                End If
            End If
            ' Any non-null value adds the note, including 0, which gives "… de 0 €".
            If Not IsDBNull(Registro("CobDesplazamientos")) Then
                FilaDestino5("CobDesplazamientos") = Registro("CobDesplazamientos")
                ObservacionesContrato = "El Colegiado solicita liquidación por cobro desplazamiento de " & Registro("CobDesplazamientos") & " €" & vbCrLf & ObservacionesContrato
            End If
            If Not IsDBNull(Registro("Total")) Then FilaDestino5("Total") = Registro("Total")
            If Not IsDBNull(Registro("MLiquidacion")) Then FilaDestino5("MLiquidacion") = Registro("MLiquidacion")
            If Not IsDBNull(Registro("MutualistaNumero")) Then FilaDestino5("MutualistaNumero") = Registro("MutualistaNumero")
            If Not IsDBNull(Registro("PolizaM")) Then FilaDestino5("PolizaM") = Registro("PolizaM")


            If Not IsDBNull(Registro("TramitacionExpUrgen")) Then FilaDestino5("TramitacionExpUrgen") = Registro("TramitacionExpUrgen")
            If Not IsDBNull(Registro("AmpliacionObra")) Then FilaDestino5("AmpliacionObra") = Registro("AmpliacionObra")
            If Not IsDBNull(Registro("TipoModificacion")) Then FilaDestino5("TipoModificacion") = Registro("TipoModificacion")
            If Not IsDBNull(Registro("FechaAnulado")) Then FilaDestino5("FechaAnulado") = Registro("FechaAnulado")
            If Not IsDBNull(Registro("Anulado")) Then FilaDestino5("Anulado") = Registro("Anulado")
            If Not IsDBNull(Registro("Documentacion")) Then FilaDestino5("Documentacion") = Registro("Documentacion")
            If Not IsDBNull(Registro("AmpliacionObraNueva")) Then FilaDestino5("AmpliacionObraNueva") = Registro("AmpliacionObraNueva")
            If Not IsDBNull(Registro("DirecEjec")) Then FilaDestino5("DirecEjec") = Registro("DirecEjec")

            If Not IsDBNull(Registro("AutorArquitectoviejo")) Then FilaDestino5("AutorArquitectoviejo") = Registro("AutorArquitectoviejo")
            If Not IsDBNull(Registro("C_GestionCobro")) Then FilaDestino5("C_GestionCobro") = Registro("C_GestionCobro")


            Todo_OK = False
            'CCTP
            'Damos por hecho que todos los colegios lo van a utilizar
            If Not IsDBNull(Registro("CCTP")) Then FilaDestino5("CCTP") = Registro("CCTP")
            If Not IsDBNull(Registro("CVCTP")) Then FilaDestino5("CVCTP") = Registro("CVCTP")

            If Not IsDBNull(Registro("CGMUSAAT")) Then FilaDestino5("CGMUSAAT") = Registro("CGMUSAAT")


            If Not IsDBNull(Registro("cchkVO")) Then FilaDestino5("cchkVO") = Registro("cchkVO")
            If Not IsDBNull(Registro("cchkRedap")) Then FilaDestino5("cchkRedap") = Registro("cchkRedap")


            Select Case UCase(G_ProvinciaColegio)
                Case "TENERIFE", "CIUDAD REAL"
                    If Not IsDBNull(Registro("CIT")) Then
                        FilaDestino5("CIT") = Registro("CIT")
                        Todo_OK = True
                    End If
                    If Not IsDBNull(Registro("CCTP")) Then
                        FilaDestino5("CCTP") = Registro("CCTP")
                        Todo_OK = True
                    End If
                    If Not IsDBNull(Registro("CVCTP")) Then
                        FilaDestino5("CVCTP") = Registro("CVCTP")
                        Todo_OK = True
                    End If
                    If Todo_OK Then
                        FilaDestino5("CCTP") = True
                    End If
                Case "ALBACETE" 'LSV
                    If Not IsDBNull(Registro("CVCTP")) Then FilaDestino5("CCTP") = Registro("CVCTP")
                Case "BALEARES"
                    If Not IsDBNull(Registro("CVCTP")) AndAlso CBool(Registro("CVCTP")) Then FilaDestino5("CCTP") = True
                    If Not IsDBNull(Registro("cchkVO")) AndAlso CBool(Registro("cchkVO")) Then FilaDestino5("CCTP") = True
                    If Not IsDBNull(Registro("CIT")) Then
                        FilaDestino5("CIT") = Registro("CIT")
                        Todo_OK = True
                    End If
                    If Not IsDBNull(Registro("CIT")) AndAlso CBool(Registro("CIT")) Then FilaDestino5("CCTP") = True
            End Select


            If Not IsDBNull(Registro("cchkUrgente")) Then FilaDestino5("cchkUrgente") = Registro("cchkUrgente")
            If Not IsDBNull(Registro("cchkBonificacion")) Then FilaDestino5("cchkBonificacion") = Registro("cchkBonificacion")

            If Not IsDBNull(Registro("cSupleGestionCobro")) Then FilaDestino5("cSupleGestionCobro") = Registro("cSupleGestionCobro")
            If Not IsDBNull(Registro("cSupleDigital")) Then FilaDestino5("cSupleDigital") = Registro("cSupleDigital")
            If Not IsDBNull(Registro("cSupleCIT")) Then FilaDestino5("cSupleCIT") = Registro("cSupleCIT")
            If Not IsDBNull(Registro("cSupleBonificacion")) Then FilaDestino5("cSupleBonificacion") = Registro("cSupleBonificacion")

            If Not IsDBNull(Registro("cOkDescarga")) Then FilaDestino5("cOkDescarga") = Registro("cOkDescarga")


            '*********************************************************************************************
            Provincia = UCase(variables.G_ProvinciaColegio)

            ' These extra fields are copied only for the provinces listed; any other colegio
            ' copies none of them.
            Select Case Provincia

                Case "ALAVA"
                    If Not IsDBNull(Registro("PEMseguridad")) Then FilaDestino5("PEMseguridad") = Registro("PEMseguridad")
                Case "ALICANTE"
                    If Not IsDBNull(Registro("diezsrc")) Then FilaDestino5("diezsrc") = Registro("diezsrc")

                Case "TENERIFE"
                    ' The stored value is the delegation code, a space, and the text
                    ' F_delegacion_1 returns for that code. It replaces the "0" default set at the
                    ' start.
                    If Not IsDBNull(Registro("delegacion")) Then
                        FilaDestino5("delegacion") = Registro("delegacion")
                        Dim texto As String
                        texto = F_delegacion_1(CStr(Registro("delegacion")))
                        FilaDestino5("delegacion") = Registro("delegacion") & " " & texto
                    End If
                    ' A source fecha1 equal to "1/1/1900" is not copied, so the destination column
                    ' keeps its own default.
                    If Not IsDBNull(Registro("fecha1")) Then
                        If Registro("fecha1") <> "1/1/1900" Then FilaDestino5("fecha1") = Registro("fecha1")
                    End If
                    If Not IsDBNull(Registro("texto1")) Then FilaDestino5("texto1") = Registro("texto1")


                Case "BALEARES"
                    If Not IsDBNull(Registro("fecha1")) Then
                        If Registro("fecha1") <> "1/1/1900" Then FilaDestino5("fecha1") = Registro("fecha1")
                    End If
                    If Not IsDBNull(Registro("texto1")) Then FilaDestino5("texto1") = Registro("texto1")

            End Select
            '*********************************************************************************************


            'Código del colegiado que aparece
            If Not IsDBNull(Registro("ccolegiado")) Then NExpedienteCol = CType(Registro("ccolegiado"), Long)


            Dim DCol As New SqlClient.SqlCommand
            Dim DatCol As New DataTable

            ' The presenting colegiado's official code and name are read through cnExtranet. If
            ' several rows match, the last one wins. RutaCloud is year\official code\source
            ' contract number\, for example "2024\1234\567\".
            Cadena = "Select CCOLEGIADOOFICIAL,Nombre From Colegiados where CColegiado = " & NExpedienteCol
            DCol = New SqlClient.SqlCommand(Cadena, cnExtranet)
            DatCol.Load(DCol.ExecuteReader)

            For Each DRColegiado As DataRow In DatCol.Rows

                codigoOficial = DRColegiado("cColegiadoOficial")
                nombreColegiado = DRColegiado("nombre")
                ObservacionesContrato = ObservacionesContrato & vbCrLf & "Colegiado Presentador: " & codigoOficial & " " & nombreColegiado

                RutaCloud = anocontrato & "\" & codigoOficial & "\" & CStr(NumeroContrato) & "\"

            Next

            ' When no colegiado row was found, both folder columns are left unset.
            If Not RutaCloud = "" Then
                FilaDestino5("cRutaCarpetaCloud") = RutaCloud
                FilaDestino5("cRutaCarpeta") = RutaCloud
            End If

            'Poner en el campo observaciones lo que ha enviado el colegiado.
            DCol = Nothing
            DatCol = Nothing

            'Observaciones del colegiado
            If Not IsDBNull(Registro("Observaciones")) Then
                ObservacionesContrato = "Observaciones del Colegiado: " & Trim(Registro("Observaciones")) & vbCrLf & ObservacionesContrato
            End If
            If Not IsDBNull(Registro("cchkordenes")) Then
                If CBool(Registro("cchkordenes")) = True Then ObservacionesContrato = "El Colegiado marcó: LIBRO DE ORDENES" & vbCrLf & ObservacionesContrato
            End If
            If Not IsDBNull(Registro("cchkincidencias")) Then
                If CBool(Registro("cchkincidencias")) = True Then ObservacionesContrato = "El Colegiado marcó: LIBRO DE INCIDENCIAS" & vbCrLf & ObservacionesContrato
            End If
            If Not IsDBNull(Registro("cchkcierrecustodia")) Then
                If CBool(Registro("cchkcierrecustodia")) = True Then ObservacionesContrato = "El Colegiado marcó: C.F.O." & vbCrLf & ObservacionesContrato
            End If
            If Not IsDBNull(Registro("cchkotros")) Then
                If CBool(Registro("cchkotros")) = True Then ObservacionesContrato = "El Colegiado marcó OTROS: Revisar Observaciones" & vbCrLf & ObservacionesContrato
            End If


            'Si paga el cliente rellenar el observaciones con la informacion del cliente.
            If Not IsDBNull(Registro("Pagacliente")) Then
                ' The client lookup has its own Try. A failure here still lets the contract row
                ' below be saved, but with Grabado False the later stages are skipped and the end
                ' of the function removes the copy.
                If CBool(Registro("Pagacliente")) = True Then
                    Dim DCliente As New SqlClient.SqlCommand
                    Dim DatClientes As New DataTable
                    Dim DRDatosCliente As DataRow
                    Try
                        ' Each client adds a block by prepending five lines. It reads top to
                        ' bottom as asterisks, the "paga el Cliente" notice, the name, the dni,
                        ' and asterisks.
                        Cadena = "SELECT * FROM CONTRATOcliente,CLIENTES WHERE cporCliente=ccliente and CPorContrato= " & NumeroContrato
                        DCliente = New SqlClient.SqlCommand(Cadena, cnExtranet)
                        DatClientes.Load(DCliente.ExecuteReader)
                        For Each DRDatosCliente In DatClientes.Rows
                            ObservacionesContrato = "***************************" & vbCrLf & ObservacionesContrato
                            ObservacionesContrato = DRDatosCliente("dni") & vbCrLf & ObservacionesContrato
                            ObservacionesContrato = DRDatosCliente("Nombre") & vbCrLf & ObservacionesContrato
                            ObservacionesContrato = "Atención paga el Cliente: " & vbCrLf & ObservacionesContrato
                            ObservacionesContrato = "***************************" & vbCrLf & ObservacionesContrato
                        Next
                    Catch ex As Exception
                        Grabado = False
                        lblMensajes.Text = "Incidencia en captura datos del cliente: " & ex.Message
                        AlmacenarERROR("Incidencia-159-5", ex.Message, "MigrarEXPEDIENTESdigitales_estadistica", False)
                    End Try
                End If
            End If

            Dim oColegio As String = UCase(G_ProvinciaColegio)

            'Si la provincia es Badajoz, al tener activo el CheckRedap borrar el campo Norma 
            If oColegio = "BADAJOZ" Then
                ' This reads the destination row, so it sees the cchkRedap value copied from the
                ' source earlier.
                If Not IsDBNull(FilaDestino5("cchkRedap")) AndAlso CBool(FilaDestino5("cchkRedap")) = True Then FilaDestino5("NORMA") = DBNull.Value
            ElseIf oColegio = "CACERES" Then
                ' For CACERES, a True pagapromotor puts an asterisk banner at the very top of the
                ' notes collected so far.
                If Not IsDBNull(Registro("pagapromotor")) Then
                    If CBool(Registro("pagapromotor")) = True Then
                        ObservacionesContrato = "***************************" & vbCrLf & "*** ATENCIÓN: Activado PAGA EL PROMOTOR ******************************" & vbCrLf & vbCrLf & ObservacionesContrato
                    End If
                End If
            End If


            FilaDestino5("Usuario") = "Pendiente" '---> Marca para recoger en el galvator cloud
            ' The saved text starts with a tag line carrying the source CodExpediente, followed by
            ' all collected notes. Notes added in later stages are appended to this column through
            ' SQL.
            FilaDestino5("Observaciones") = "galvaTor: " & Registro("CodExpediente") & vbCrLf & ObservacionesContrato & vbCrLf & FilaDestino5("Observaciones")

            ' The new number is one more than the current maximum NCONTRATO read through cn. Every
            ' later stage uses it as the key for its rows.
            numeroMaximoContrato = LanzarSQL_Long("Select Max(NCONTRATO) from CONTRATOS", "cn") + 1

            ' This must be set before the verification code, which is derived from this number.
            FilaDestino5("NCONTRATO") = numeroMaximoContrato

            'Poner el Código Seguro 
            FilaDestino5("ccodigocsv") = NuevoCodigoVerificacion("C", numeroMaximoContrato)

            ' This inserts the single new contract row. Any error, such as a constraint or type
            ' failure, goes to the catch, which clears Grabado.
            sqlDataAdapter_Cn.Update(dsCn, "Destino_Contratos")

        Catch ex As Exception
            Grabado = False
            lblMensajes.Text = "Incidencia en traspaso: " & ex.Message
            AlmacenarERROR("Incidencia-159-1", ex.Message, "MigrarEXPEDIENTESdigitales_cONTRATOS", False)
        End Try
        '****************************************************************************************
        'Cargar estadistica
        '****************************************************************************************

        Dim HayError4 As Boolean = True

        ' The statistics stage starts from a fresh DataSet and adapter, so the contract table and
        ' its command are not reused for estadistica.
        If Grabado = True Then
            dsCn = Nothing
            sqlDataAdapter_Cn = Nothing
            FilaDestino5 = Nothing
            sqlCmd = Nothing
            dsCn = New DataSet
            sqlDataAdapter_Cn = New SqlClient.SqlDataAdapter
            'montar cadena
            Cadena = "SELECT * FROM estadistica WHERE 1=0"
            ' Same schema-only pattern as the contract stage, now for estadistica.
            sqlDataAdapter_Cn = New SqlClient.SqlDataAdapter(Cadena, cn)
            sqlDataAdapter_Cn.Fill(dsCn, "Destino_Estadistica")
            sqlCmd = New SqlClient.SqlCommandBuilder(sqlDataAdapter_Cn)
            sqlDataAdapter_Cn.InsertCommand = sqlCmd.GetInsertCommand()


            'crear fila en estadistica para las tareas

            Dim D1 As New SqlClient.SqlCommand
            Dim Dt1 As New DataTable
            Dim drCorresp As DataRow, fila As DataRow

            Try
                ' The source estadistica rows are read through cnExtranet by the source contract
                ' number.
                Cadena = "SELECT * FROM estadistica WHERE encontrato=" & NumeroContrato
                D1 = New SqlClient.SqlCommand(Cadena, cnExtranet)
                Dt1.Load(D1.ExecuteReader)
                For Each drCorresp In Dt1.Rows

                    fila = dsCn.Tables("Destino_Estadistica").Rows.Add

                    ' Columns are matched by name, so every column in the source must exist in the
                    ' destination table. SSMA_TimeStamp is skipped, and null source values leave
                    ' the destination defaults in place.
                    For contador = 0 To Dt1.Columns.Count - 1
                        If Not "SSMA_TimeStamp" = Dt1.Columns(contador).ColumnName Then
                            If Not IsDBNull(drCorresp.Item(Dt1.Columns(contador).ColumnName)) Then
                                fila(Dt1.Columns(contador).ColumnName) = drCorresp.Item(Dt1.Columns(contador).ColumnName)
                            End If
                        End If
                    Next

                    ' Each statistics row is re-pointed from the source contract number to the new
                    ' one.
                    fila("encontrato") = numeroMaximoContrato

                    ' These three fields are always overwritten with "Proce", whatever the source
                    ' held.
                    fila("EstudioGeotecnicoNoProcede") = "Proce"
                    fila("ControlCalidadNoProcede") = "Proce"
                    fila("EdifEntreMedianerasNoProcede") = "Proce"

                    If Not IsDBNull(fila("tipointervencionprofesional")) Then
                        'Tipo de intervencion del colegiado, Creo que solo se usa en la Provincia Asturias
                        prx = variables.G_ProvinciaColegio_Prefijo

                        ' When the prefix is "AS", the tariff text is written straight into the
                        ' NORMA of the contract already saved in the first stage. An empty result
                        ' leaves NORMA unchanged.
                        If prx = "AS" Then
                            NRegistro = fila("tipointervencionprofesional")
                            query_Norma = ConvertirTarifa_Asturias(NRegistro, Presupuesto)
                            If Not query_Norma = "" Then LanzarSQL("UPDATE CONTRATOS SET NORMA='" & Replace(query_Norma, "'", "''") & "' WHERE NCONTRATO=" & numeroMaximoContrato, "cn")

                        End If
                        ' Only the first two characters are kept, trimmed. Example: "12 Obra
                        ' nueva" becomes "12".
                        fila("tipointervencionprofesional") = Trim(Microsoft.VisualBasic.Left(fila("tipointervencionprofesional"), 2))
                    End If

                    ' Update runs inside the loop. After each call the rows already sent are no
                    ' longer pending, so each pass inserts only the row just added.
                    sqlDataAdapter_Cn.Update(dsCn, "Destino_Estadistica")
                Next

            Catch ex As Exception
                ' HayError4 means success while True; this catch is the only place that sets it
                ' False.
                HayError4 = False
                lblMensajes.Text = "Incidencia en traspaso: " & ex.Message
                AlmacenarERROR("Incidencia-159-2", ex.Message, "MigrarEXPEDIENTESdigitales_estadistica", False)
            End Try

            'Quitar por problemas de memoria
            Dt1 = Nothing
            D1 = Nothing

        End If


        '****************************************************************************************
        '*** Traspaso de Colegiados
        '****************************************************************************************

        Dim HayError2 As Boolean = True

        ' The colegiados stage needs both earlier stages to have succeeded. It starts again from
        ' an empty schema-only DataSet.
        If HayError4 = True And Grabado = True Then
            dsCn = Nothing
            sqlDataAdapter_Cn = Nothing
            FilaDestino5 = Nothing
            sqlCmd = Nothing
            dsCn = New DataSet
            sqlDataAdapter_Cn = New SqlClient.SqlDataAdapter
            FilaDestino5 = Nothing
            'montar cadena
            Cadena = "SELECT * FROM CONTRATOSCOLEGIADOS WHERE 1=0"
            sqlDataAdapter_Cn = New SqlClient.SqlDataAdapter(Cadena, cn)
            sqlDataAdapter_Cn.Fill(dsCn, "Destino_ContratosColegiados")
            sqlCmd = New SqlClient.SqlCommandBuilder(sqlDataAdapter_Cn)
            sqlDataAdapter_Cn.InsertCommand = sqlCmd.GetInsertCommand()


            'crear filas en contratoscolegiados pasar contrtocolegiado

            Dim DColegiados As New SqlClient.SqlCommand
            Dim DTColegiados As New DataTable
            Dim drColegiados As DataRow
            Dim Colegiadooficial As String = ""
            Dim Colegiado As Integer = 0
            Dim nombreColegiadoContrato As String
            Dim ncolegiado As Long
            Dim Dcolectivo As SqlClient.SqlCommand
            Dim DTColectivo As DataTable

            Try
                ' The source CONTRATOSCOLEGIADOS rows are read through cnExtranet by the source
                ' contract number.
                Cadena = "SELECT * FROM CONTRATOSCOLEGIADOS WHERE CNContrato=" & NumeroContrato
                DColegiados = New SqlClient.SqlCommand(Cadena, cnExtranet)
                DTColegiados.Load(DColegiados.ExecuteReader)
                For Each drColegiados In DTColegiados.Rows


                    Dcolectivo = New SqlClient.SqlCommand
                    DTColectivo = New DataTable

                    ' For the presenting colegiado, the official code and name from the first
                    ' stage are reused. For anyone else they are looked up again through
                    ' cnExtranet, and the last matching row wins.
                    If drColegiados("cCcolegiado") <> NExpedienteCol Then

                        Colegiadooficial = ""
                        Colegiado = 0

                        Cadena = "Select CCOLEGIADOOFICIAL,Nombre From Colegiados where CColegiado = " & drColegiados("cCcolegiado")
                        Dcolectivo = New SqlClient.SqlCommand(Cadena, cnExtranet)
                        DTColectivo.Load(Dcolectivo.ExecuteReader)
                        If DTColectivo.Rows.Count > 0 Then
                            For Each drdcolectivo As DataRow In DTColectivo.Rows
                                Colegiadooficial = drdcolectivo("cColegiadoOficial")
                                nombreColegiadoContrato = drdcolectivo("nombre")
                            Next
                        Else
                            MsgBox("Error en colegiado " & Colegiadooficial & ", " & nombreColegiadoContrato & " " & "de la Extranet, comprobar correspondencia en codigo oficial de este con la Base de Datos del colegio. ")
                        End If

                        Dcolectivo = Nothing
                        DTColectivo = Nothing
                    Else

                        Colegiadooficial = codigoOficial
                        nombreColegiadoContrato = nombreColegiado
                    End If

                    ' A colegiado without an official code is skipped with a message. The stage
                    ' itself still counts as successful.
                    If Not Colegiadooficial = "" Then

                        'Recupera el codigo del colegiado seleccionado
                        Dcolectivo = New SqlClient.SqlCommand
                        DTColectivo = New DataTable

                        ' The official code is mapped to the destination CCOLEGIADO through cn.
                        ' When no row matches, a message is shown and Colegiado stays 0, and the
                        ' row is still saved with CCColegiado 0.
                        Cadena = "Select CCOLEGIADO From Colegiados where CColegiadoOFICIAL = @CColegiadoOficial"
                        Dcolectivo = New SqlClient.SqlCommand(Cadena, cn)
                        Dcolectivo.Parameters.AddWithValue("@CColegiadoOficial", Colegiadooficial)
                        DTColectivo.Load(Dcolectivo.ExecuteReader)
                        If DTColectivo.Rows.Count > 0 Then
                            For Each drdcolectivo As DataRow In DTColectivo.Rows
                                Colegiado = drdcolectivo("cColegiado")
                            Next
                        Else
                            MsgBox("Error en colegiado " & Colegiadooficial & ", " & nombreColegiadoContrato & " " & "de la Extranet, comprobar correspondencia en código oficial de este con la Base de Datos del colegio. ")
                        End If

                        Dcolectivo = Nothing
                        DTColectivo = Nothing

                        FilaDestino5 = dsCn.Tables("Destino_ContratosColegiados").Rows.Add


                        'Si no viene porcentaje el colegiado va al 100 %
                        If drColegiados("Porcentage") = 0 Then
                            FilaDestino5("Porcentage") = 100
                        Else
                            FilaDestino5("Porcentage") = (drColegiados("Porcentage"))
                        End If

                        FilaDestino5("cantidad") = drColegiados("cantidad")
                        FilaDestino5("CoberturaMusaat") = drColegiados("CoberturaMusaat")
                        FilaDestino5("SRC") = drColegiados("SRC")
                        FilaDestino5("Total") = drColegiados("Total")
                        FilaDestino5("PrimerPlazo") = drColegiados("PrimerPlazo")
                        FilaDestino5("Irpf") = drColegiados("Irpf")

                        'Recuperar y pasar a Campos
                        FilaDestino5("cTablaFactColegio") = 0
                        ' Invoice table and number fields start at 0 for the new contract, while
                        ' the paid flags and the digital payment form are copied from the source
                        ' row.
                        FilaDestino5("cTablaFactAgencia") = 0
                        FilaDestino5("cNumFactColegio") = 0
                        FilaDestino5("cNumFactAgencia") = 0
                        FilaDestino5("cFactColegioPagada") = drColegiados("cFactColegioPagada")
                        FilaDestino5("cFactAgenciaPagada") = drColegiados("cFactAgenciaPagada")
                        FilaDestino5("cFormaPagoDigital") = drColegiados("cFormaPagoDigital")

                        Provincia = UCase(G_ProvinciaColegio)

                        Select Case Provincia

                            ' For NAVARRA and ALICANTE, up to five co-colegiado slots are copied,
                            ' each code translated by ccolegiadoDesktop_ccolegiadoCloud and each
                            ' percentage copied unchanged. A null slot stays unset.
                            Case "NAVARRA", "ALICANTE"


                                'Pasamos los colegiados de origen a destino
                                If Not IsDBNull(drColegiados("cColegiado1")) Then
                                    ncolegiado = ccolegiadoDesktop_ccolegiadoCloud(CLng(drColegiados("cColegiado1")))
                                    FilaDestino5("cColegiado1") = ncolegiado
                                    FilaDestino5("cPorcentaje1") = drColegiados("cPorcentaje1")
                                End If
                                If Not IsDBNull(drColegiados("cColegiado2")) Then
                                    ncolegiado = ccolegiadoDesktop_ccolegiadoCloud(CLng(drColegiados("cColegiado2")))
                                    FilaDestino5("cColegiado2") = ncolegiado
                                    FilaDestino5("cPorcentaje2") = drColegiados("cPorcentaje2")
                                End If
                                If Not IsDBNull(drColegiados("cColegiado3")) Then
                                    ncolegiado = ccolegiadoDesktop_ccolegiadoCloud(CLng(drColegiados("cColegiado3")))
                                    FilaDestino5("cColegiado3") = ncolegiado
                                    FilaDestino5("cPorcentaje3") = drColegiados("cPorcentaje3")
                                End If
                                If Not IsDBNull(drColegiados("cColegiado4")) Then
                                    ncolegiado = ccolegiadoDesktop_ccolegiadoCloud(CLng(drColegiados("cColegiado4")))
                                    FilaDestino5("cColegiado4") = ncolegiado
                                    FilaDestino5("cPorcentaje4") = drColegiados("cPorcentaje4")
                                End If
                                If Not IsDBNull(drColegiados("cColegiado5")) Then
                                    ncolegiado = ccolegiadoDesktop_ccolegiadoCloud(CLng(drColegiados("cColegiado5")))
                                    FilaDestino5("cColegiado5") = ncolegiado
                                    FilaDestino5("cPorcentaje5") = drColegiados("cPorcentaje5")
                                End If

                            ' For every other colegio, the slots are filled from
                            ' SOCIEDADCOLEGIADOS where the local code is a company. Any exception
                            ' in this lookup is swallowed, so the slots filled so far remain and
                            ' the row is still saved.
                            Case Else


                                '*******************************************************
                                'Si es sociedad coger la ccolegiadosociedad

                                Try

                                    Dim DCSociedad As New SqlClient.SqlCommand
                                    Dim DT11sociedad As New DataTable
                                    Dim drSociedad As DataRow

                                    Cadena = "SELECT * FROM " & "SOCIEDADCOLEGIADOS" & " WHERE CODSOCIEDAD=" & Colegiado
                                    DCSociedad = New SqlClient.SqlCommand(Cadena, cn)
                                    DT11sociedad.Load(DCSociedad.ExecuteReader)
                                    Dim cont As Integer = 1

                                    For Each drSociedad In DT11sociedad.Rows


                                        ' Members fill the slots in read order starting at 1.
                                        ' Example: three members fill cColegiado1 to cColegiado3
                                        ' with their participacion values.
                                        FilaDestino5("cColegiado" & CStr(cont)) = drSociedad("codcolegiado")
                                        FilaDestino5("cPorcentaje" & CStr(cont)) = drSociedad("participacion")

                                        cont = cont + 1

                                    Next

                                Catch ex As Exception
                                End Try

                                '*******************************************************


                        End Select


                        ' The new row is keyed by the new contract number, like the statistics
                        ' rows.
                        FilaDestino5("CNContrato") = numeroMaximoContrato


                        'Pasar a campos.

                        FilaDestino5("CCColegiado") = Colegiado
                        ' As in the statistics stage, each pass inserts only its own newly added
                        ' row.
                        sqlDataAdapter_Cn.Update(dsCn, "Destino_ContratosColegiados")

                        'Ahora pasar a campos la Forma de Pago Digital
                        If Not IsDBNull(drColegiados("cFormaPagoDigital")) Then
                            ' A line with the colegiado name and the chosen payment form is
                            ' appended to the saved contract's Observaciones, for example " -
                            ' NOMBRE Forma Pago elegida: X", with quotes doubled for the SQL
                            ' literal.
                            Cadena = "UPDATE contratos SET Observaciones= Observaciones + ' " & vbCrLf & " - " & Replace(nombreColegiadoContrato, "'", "''") _
                                    & " Forma Pago elegida: " & Replace(CStr(FilaDestino5("cFormaPagoDigital")), "'", "''") & "' WHERE NCONTRATO=" & numeroMaximoContrato

                            ' The code treats a negative LanzarSQL result as a failure. That only
                            ' adds to MensajeError and doesn't stop the stage.
                            If LanzarSQL(Cadena, "cn") < 0 Then
                                MensajeError = MensajeError & "No se agregó observaciones al contrato, por error."
                            End If
                        End If

                    Else

                        MsgBox("Colegiado no introducido")

                    End If

                Next

                'Quitar por problemas de memoria 13-10-2014
                DTColegiados = Nothing
                DColegiados = Nothing


            Catch ex As Exception
                HayError2 = False
                lblMensajes.Text = "Incidencia en traspaso: " & ex.Message
                AlmacenarERROR("Incidencia-159-3", ex.Message, "MigrarEXPEDIENTESdigitales_ContratosColegiados", False)
            End Try
        End If


        Dim HayError3 As Boolean = True

        '****************************************************************************************
        '*** Traspaso de Propietarios y Contratadopor
        '****************************************************************************************

        If HayError2 = True And HayError4 = True And Grabado = True Then
            ' The owners stage runs only when every earlier stage succeeded. It writes with plain
            ' SQL through LanzarSQL rather than the adapter.
            dsCn = Nothing
            sqlDataAdapter_Cn = Nothing
            FilaDestino5 = Nothing
            sqlCmd = Nothing
            dsCn = New DataSet
            sqlDataAdapter_Cn = New SqlClient.SqlDataAdapter
            FilaDestino5 = Nothing


            'crear filas en contratadopor pasar contrato propietario
            'Montar la consulta

            Dim DCliente As New SqlClient.SqlCommand
            Dim DTClientes As New DataTable
            Dim drCliente As DataRow
            Dim npropietario As Long = 0

            'Atribuyendo variables para el proceso
            Dim Nombre, direccion, CIF, CP, Telefono, Municipio, Provincia2, EMail, Porcentaje, Nombre_Representante As String
            Dim cif_Representante As String


            'Luego asignar el propietario al contrato
            Try

                ' The source owners for this contract are read through cnExtranet by joining
                ' CONTRATADOPOR to PROPIETARIOS.
                Cadena = "SELECT * FROM CONTRATADOPOR,PROPIETARIOS WHERE codpropietario=cporpropietario and CPorContrato= " & NumeroContrato
                DCliente = New SqlClient.SqlCommand(Cadena, cnExtranet)
                DTClientes.Load(DCliente.ExecuteReader)
                For Each drCliente In DTClientes.Rows


                    ' Each owner gets a new CodPropietario, one above the current maximum, or 1
                    ' when LanzarSQL_Long returns 0.
                    npropietario = LanzarSQL_Long("SELECT max(CodPropietario) FROM PROPIETARIOS", "cn")

                    If npropietario = 0 Then
                        npropietario = 1
                    Else
                        npropietario = npropietario + 1
                    End If

                    'Nome Clientes
                    Nombre = "-"
                    ' Every text field defaults to "-" and is replaced only by a non-blank source
                    ' value, so the INSERT never receives an empty or null field.
                    direccion = "-"
                    Municipio = "-"
                    CIF = "-"
                    CP = "-"
                    Telefono = "-"
                    Provincia2 = "-"
                    EMail = "-"
                    Nombre_Representante = "-"
                    cif_Representante = "-"


                    If Not IsDBNull(drCliente("Nombre")) Then
                        If Not Trim(drCliente("Nombre")) = "" Then
                            Nombre = drCliente("Nombre")
                        End If
                    End If
                    If Not IsDBNull(drCliente("Direccion")) Then
                        If Not Trim(drCliente("Direccion")) = "" Then
                            direccion = drCliente("Direccion")
                        End If
                    End If
                    If Not IsDBNull(drCliente("Municipio")) Then
                        If Not Trim(drCliente("Municipio")) = "" Then
                            Municipio = drCliente("Municipio")
                        End If
                    End If
                    If Not IsDBNull(drCliente("Cif")) Then
                        If Not Trim(drCliente("Cif")) = "" Then
                            CIF = drCliente("Cif")
                        End If
                    End If
                    If Not IsDBNull(drCliente("CP")) Then
                        If Not Trim(drCliente("CP")) = "" Then
                            CP = drCliente("CP")
                        End If
                    End If
                    If Not IsDBNull(drCliente("Telefono")) Then
                        If Not Trim(drCliente("Telefono")) = "" Then
                            Telefono = drCliente("Telefono")
                        End If
                    End If
                    If Not IsDBNull(drCliente("Provincia")) Then
                        If Not Trim(drCliente("Provincia")) = "" Then
                            Provincia2 = drCliente("Provincia")
                        End If
                    End If
                    If Not IsDBNull(drCliente("Email")) Then
                        If Not Trim(drCliente("Email")) = "" Then
                            EMail = drCliente("Email")
                        End If
                    End If
                    If Not IsDBNull(drCliente("Nombre_Representante")) Then
                        If Not Trim(drCliente("Nombre_Representante")) = "" Then
                            Nombre_Representante = drCliente("Nombre_Representante")
                        End If
                    End If

                    If Not IsDBNull(drCliente("cif_Representante")) Then
                        If Not Trim(drCliente("cif_Representante")) = "" Then
                            cif_Representante = drCliente("cif_Representante")
                        End If
                    End If


                    ' The values are embedded as SQL literals with single quotes doubled. A
                    ' negative result is only recorded in MensajeError, and the link insert below
                    ' still runs with this code.
                    Cadena = "INSERT INTO Propietarios (CodPropietario, Nombre, Direccion, Municipio, Cif, CP, Telefono, Provincia,Email,Nombre_Representante,cif_Representante) VALUES (" _
                        & CStr(npropietario) & ",'" & Replace(Nombre, "'", "''") & "','" & Replace(direccion, "'", "''") & "','" & Replace(Municipio, "'", "''") _
                        & "','" & Replace(CIF, "'", "''") & "','" & Replace(CP, "'", "''") & "','" & Replace(Telefono, "'", "''") & "','" & Replace(Provincia2, "'", "''") _
                        & "','" & Replace(EMail, "'", "''") & "','" & Replace(Nombre_Representante, "'", "''") & "','" & Replace(cif_Representante, "'", "''") & "')"

                    If LanzarSQL(Cadena, "cn") < 0 Then
                        MensajeError = MensajeError & "No se creó el Propietario: " & drCliente("Nombre")
                    End If

                    'Tratar el porcentaje
                    porcentaje = ""
                    ' Porcentaje and porcentaje are the same variable, because VB names ignore
                    ' case. A numeric value has its comma changed to a dot for the SQL literal,
                    ' for example "33,5" to "33.5". Otherwise the link is inserted without a
                    ' percentage column.
                    If Not IsDBNull(drCliente("Porcentaje")) Then

                        'Si es distinto aNumerico poner a ""
                        If IsNumeric(drCliente("Porcentaje")) Then porcentaje = Replace(drCliente("Porcentaje"), ",", ".")

                    End If

                    If Not porcentaje = "" Then
                        Cadena = "INSERT INTO Contratadopor (CporContrato, CporPropietario,porcentaje) VALUES (" & CStr(numeroMaximoContrato) & "," & CStr(npropietario) & "," & porcentaje & ")"
                        If LanzarSQL(Cadena, "cn") < 0 Then
                            'Poner mensaje como campo observaciones contrato
                            MensajeError = MensajeError & "No se pudo asignar el propietario al contrato actual"
                        End If

                    Else
                        Cadena = "INSERT INTO Contratadopor (CporContrato, CporPropietario) VALUES (" & CStr(numeroMaximoContrato) & "," & CStr(npropietario) & ")"
                        If LanzarSQL(Cadena, "cn") < 0 Then
                            'Poner mensaje como campo observaciones contrato
                            MensajeError = MensajeError & "No se pudo asignar el propietario al contrato actual"
                        End If
                    End If


                Next


                'Quitar por problemas de memoria 13-10-2014
                DCliente = Nothing
                DTClientes = Nothing


                If Not IsDBNull(Registro("C_GestionCobro")) AndAlso CBool(Registro("C_GestionCobro")) Then


                End If

            Catch ex As Exception
                ' This catch is the only place that sets HayError3 False.
                HayError3 = False
                lblMensajes.Text = "Incidencia en traspaso: " & ex.Message
                AlmacenarERROR("Incidencia-159-4", ex.Message, "MigrarEXPEDIENTESdigitales_Propietarios", False)
            End Try
        End If

        Dim HayErrorFinal As Boolean = False

        ' HayErrorFinal becomes True only when all four stage flags are True.
        If HayError2 = True And Grabado = True And HayError4 = True And HayError3 Then

            HayErrorFinal = True

            'ahora actualizamos en el servidor para ponerlo en estado de exportado

            Cadena = "update CONTRATOS set CODVISADO='" & Replace(ExpedienteColegio, "'", "''") & "', Cestadoexportacion=1 WHERE NCONTRATO= " & CType(NumeroContrato, String)
            ' The source contract gets CODVISADO and Cestadoexportacion 1 through cnExtranet. If
            ' this update fails, only a message and a log entry follow, and the function still
            ' returns True.
            If LanzarSQL(Cadena, "cnExtranet") < 0 Then
                Dim TextoIncidencia As String = "Incidencia-161. Al actualizar el contrato en Galvator y marcarlo exportado."
                MsgBox(TextoIncidencia)
                AlmacenarERROR("Incidencia-161", TextoIncidencia, "traspasar contratos v2", False)
            Else
                ' On a successful status update, a contract movement is recorded with the digital
                ' expediente label.
                FBusqueda_Agregar_Movimiento_Contrato("ENTRADA DIGITAL", numeroMaximoContrato, False, "Exp Digital: " & ExpedienteDigital)
                Select Case UCase(G_ProvinciaColegio)
                    ' Only CIUDAD REAL also creates an entry in Registro_Entradas for the new
                    ' contract.
                    Case "CIUDAD REAL"
                        NuevoRegistroEntrada("Registro_Entradas", "Nuevo Contrato", "Expediente Digital", "Nuevo Contrato: " & ExpedienteColegio, numeroMaximoContrato, ExpedienteColegio, 0, "", 0, "Departamento Visados")
                End Select
            End If


        Else

            'En el caso que hubiese algun error,
            'Borrar Estadistica, contratoscolegiados , Contratadopor,Contratos, propietarios

            Eliminar_Expediente_Completo(numeroMaximoContrato)

            'Si se ha importado parcialmente poner en situacion de alta el colegiado nuevamente para su envio
            Cadena = "update CONTRATOS set CODVISADO='" & Replace(ExpedienteColegio, "'", "''") & "', Cestadoexportacion=0,estado=0 WHERE NCONTRATO= " & CType(NumeroContrato, String)
            ' After the destination copy is removed, the source contract is set back to estado 0
            ' and Cestadoexportacion 0. A positive result selects the message saying the
            ' colegiado's contract was returned to ALTA.
            If LanzarSQL(Cadena, "cnExtranet") > 0 Then

                MsgBox("El expediente Digital  fue rechazado en el envío por falta de información, se le ha puesto al colegiado en estado ALTA: " & NumeroContrato)
                AlmacenarERROR("Incidencia-160-3", "Traspasando expediente: " & ExpedienteColegio & " -->  " & ExpedienteDigital & " " & CStr(HayErrorFinal) & " " & MensajeError, "Traspasar_Contrato_V2", False)


            Else
                MsgBox("Error en la importacion de un contrato: " & ExpedienteDigital)
                AlmacenarERROR("Incidencia-160-2", "Traspasando expediente: " & ExpedienteColegio & " -->  " & ExpedienteDigital & " " & CStr(HayErrorFinal) & " " & MensajeError, "Traspasar_Contrato_V2", False)

            End If

        End If

        ' The result is True only for a full transfer; a status update that failed afterwards
        ' doesn't change it.
        Traspasar_Contrato_V2 = HayErrorFinal

        ' On failure this makes MensajeError non-empty, so the log entry and the email offer below
        ' always run in that case.
        If HayErrorFinal = False Then MensajeError = MensajeError & "- Traspaso generó errores no se completó"

        ' This also runs after a successful transfer when soft failures collected in MensajeError,
        ' such as an owner insert or an observations update that returned a negative count. These
        ' failures never stop a stage. The email dialog is offered only when the transfer failed.
        If Not MensajeError = "" Then

            ' The log entry carries both expediente codes, the outcome and all collected soft
            ' failures.
            AlmacenarERROR("Incidencia-160", "Traspasando expediente: " & ExpedienteColegio & " -->  " & ExpedienteDigital & " " & CStr(HayErrorFinal) & " " & MensajeError, "Traspasar_Contrato_V2", False)

            ' The email is offered only after a failed transfer, and only when the presenting
            ' colegiado's official code was found.
            If Not HayErrorFinal AndAlso Not codigoOficial = "" Then

                Dim CorreoColegiado As String = LanzarSQL_String("SELECT [E-MAIL] FROM COLEGIADOS WHERE CCOLEGIADOOFICIAL='" & Replace(codigoOficial, "'", "''") & "'", "cn")
                ' The code treats the literal text "NULL" returned by LanzarSQL_String as "no
                ' address stored" and skips the email.
                If Not CorreoColegiado = "NULL" Then

                    Dim FEmail As New email
                    FEmail.txtPara.Text = CorreoColegiado
                    FEmail.txtAsunto.Text = "EXPEDIENTE CON INCIDENCIAS: " & ExpedienteDigital

                    FEmail.txtContenido.Text = "Estimado " & nombreColegiado & " El expediente " & ExpedienteDigital & " ha sido rechazado, revíselo y vuelva a enviarnoslo." & vbCrLf & vbCrLf & vbCrLf & G_Usuario_Nombre & vbCrLf & G_Usuario_Mail
                    ' The email form opens modally with the address, subject and body already
                    ' filled in, and the transfer waits until the user closes it.
                    FEmail.ShowDialog()

                End If

            End If

        End If

    End Function


End Class

Imports System.Data.SqlClient


Partial Public Class fbusquedacon
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills fxg_busqueda with one row per row returned by the search SQL, which is built by
    ''' joining vSQL1 to vSQL6 in order. For each row it runs two more queries on cn to list the
    ''' contract's colegiados and contratantes, so N result rows cost 2N+1 queries. Rows are only
    ''' appended here, never cleared, and an exception stops the fill while keeping the rows already
    ''' added.
    ''' </summary>
    Private Sub rellenar_flexgrid_Busquedas(ByVal vSQL1 As String, ByVal VSQL2 As String, ByVal vSQL3 As String, ByVal vSQL4 As String, ByVal vSQL5 As String, ByVal vSQL6 As String)
        Dim RSAux1 As New DataTable
        Dim SQL As String

        Dim dtLectura As New DataTable
        Dim miComando As SqlCommand

        Dim sSelect As String
        Dim NColegiado As String
        Dim ApeNombre As String
        Dim NumeroContrato As String = ""
        Dim Estado As String
        Dim Norma As String
        Dim Presupuesto As String
        Dim trabajo As String
        Dim NumeroVisado As String = ""
        Dim NumeroVisadoV As String
        Dim COLEGIADO As String
        Dim contador As Integer
        Dim Emplazamiento As String
        Dim sMunicipio As String
        Dim contratante As String
        Dim RSAuxcont As DataRow


        Dim RSAux11 As DataRow
        Dim RSLECTURA As DataRow
        Dim cad As String

        Dim Urgente As String
        Dim estadoDigital As String
        ApeNombre = ""
        NumeroVisadoV = ""
        Urgente = ""
        Estado = ""
        Norma = ""
        Presupuesto = ""
        trabajo = ""
        sMunicipio = ""
        Emplazamiento = ""
        estadoDigital = ""
        contador = 0

        Try
            ' The six fragments are joined with no separator, so each one must carry its own
            ' spaces, keywords and conditions.
            miComando = New SqlCommand(vSQL1 & VSQL2 & vSQL3 & vSQL4 & vSQL5 & vSQL6, cn)
            sSelect = "SELECT top(1500) colegiados.nombre , propietarios.nombre ccodigoobra, Ncontrato, CodExpediente, CodVisado, FECHACONTRATO, CNcontratoExportacion, Norma, Presupuesto, clasetrabajo, Emplazamiento, Contratos.Municipio, cchkurgente, cestadodigital  FROM contratos  LEFT JOIN ContratosColegiados ON NContrato=CNContrato  left join contratadopor on ncontrato=CPorContrato , colegiados , propietarios   where ccolegiado = CCColegiado And CPorPropietario = CodPropietario "
            dtLectura.Load(miComando.ExecuteReader)
            dtLectura.TableName = "TABLALECTURA"
            ' contador is the raw row count of the main query, and the results label shows it.
            ' Each row becomes one grid row, so on success it equals the number of rows added.
            contador = dtLectura.Rows.Count()

            For Each RSLECTURA In dtLectura.Rows
                ' Every value is reset to an empty string for each row, so a null column leaves
                ' its cell blank instead of repeating the previous contract's value.
                NumeroContrato = ""
                NumeroVisado = ""
                ApeNombre = ""
                NumeroVisadoV = ""
                Urgente = ""
                Estado = ""
                Norma = ""
                Presupuesto = ""
                NColegiado = ""
                contratante = ""
                trabajo = ""
                sMunicipio = ""
                Emplazamiento = ""
                estadoDigital = ""


                If IsDBNull(RSLECTURA("CodExpediente")) = False Then
                    NumeroContrato = RSLECTURA("CodExpediente")
                End If
                If IsDBNull(RSLECTURA("codvisado")) = False Then
                    NumeroVisado = RSLECTURA("CodVisado")
                End If


                'Se controla el numeroVisadoV
                NumeroVisadoV = ""

                ' The "TD-year/number" code is built only when the exportation number is present
                ' and not zero. Trim yields text and the comparison with 0 is numeric, so "0" or "
                ' 0" gives no code. The year comes from FECHACONTRATO, which must convert to a
                ' date or CDate throws and the fill stops in the Catch.
                If IsDBNull(RSLECTURA("CNcontratoExportacion")) = False Then
                    If Trim(RSLECTURA("CNcontratoExportacion")) <> 0 Then
                        NumeroVisadoV = "TD-" & Year(CDate(RSLECTURA("FECHACONTRATO"))) & "/" & PonerrellenocadIzq(RSLECTURA("CNcontratoExportacion"), 5, "0")
                    End If
                End If

                ' Only a non-null true flag shows "Urgente"; false or null leaves the cell empty.
                If IsDBNull(RSLECTURA("cchkUrgente")) = False Then
                    If RSLECTURA("cchkUrgente") Then
                        Urgente = "Urgente"
                    End If
                End If

                If IsDBNull(RSLECTURA("cestadodigital")) = False Then
                    ' Codes 0 to 16 map to fixed labels. Any other value matches no Case, so
                    ' estadoDigital stays empty and so does the Estado cell.
                    Select Case RSLECTURA("cestadodigital")
                        Case 0
                            estadoDigital = "ALTA"
                        Case 1

                            estadoDigital = "RECEPCIONADO"

                        Case 2

                            estadoDigital = "REGISTRADO"
                        Case 3

                            estadoDigital = "RETENIDO"
                        Case 4

                            estadoDigital = "REQUERIDO"
                        Case 5

                            estadoDigital = "VISADO"
                        Case 6

                            estadoDigital = "ANULADO"
                        Case 7

                            estadoDigital = "RENUNCIADO"
                        Case 8

                            estadoDigital = "DENEGADO"
                        Case 9

                            estadoDigital = "SUSPENDIDO"
                        Case 10

                            estadoDigital = "¡¡ ANEXOS !!"
                        Case 11

                            estadoDigital = "¡¡ CORREGIDO !!"
                        Case 12

                            estadoDigital = "REVISADO"
                        Case 13

                            estadoDigital = "VISADOR-Pend"
                        Case 14

                            estadoDigital = "VISADOR-Ok"
                        Case 15

                            estadoDigital = "FINALIZADO"
                        Case 16

                            estadoDigital = "PARALIZADO"

                    End Select
                    Estado = estadoDigital
                End If

                If IsDBNull(RSLECTURA("norma")) = False Then
                    If Trim(RSLECTURA("norma")) <> "" Then
                        Norma = Trim(RSLECTURA("norma"))
                    End If
                End If

                If IsDBNull(RSLECTURA("presupuesto")) = False Then
                    ' "#,###0.00" groups thousands and keeps two decimals, so 1234.5 shows as
                    ' 1,234.50 under a culture with comma grouping and dot decimals; the
                    ' separators follow the current culture.
                    Presupuesto = Format(RSLECTURA("Presupuesto"), "#,###0.00")
                End If


                NColegiado = ""

                RSAux1 = New DataTable
                ' Colegiados are ordered by fechacolegiado ascending, so the earliest-dated one
                ' comes first in the joined text; ncontrato is passed as a parameter.
                SQL = "SELECT CColegiadoOficial, Nombre FROM contratoscolegiados, colegiados WHERE cccolegiado=ccolegiado AND Cncontrato=@ncontrato ORDER BY fechacolegiado asc"
                miComando = New SqlCommand(SQL, cn)
                miComando.Parameters.AddWithValue("@ncontrato", RSLECTURA("ncontrato"))
                RSAux1.Load(miComando.ExecuteReader)
                RSAux1.TableName = "TABLALECTURAAUX"

                For Each RSAux11 In RSAux1.Rows
                    ' " y " is added only between entries, so two colegiados give "<oficial> -
                    ' <nombre> y <oficial> - <nombre>" and none gives an empty cell.
                    If NColegiado <> "" Then NColegiado = NColegiado & " y "
                    COLEGIADO = RSAux11(1)
                    NColegiado = NColegiado & RSAux11(0) & " - " & COLEGIADO
                Next
                RSAux1 = Nothing
                miComando = Nothing


                'Obtenemos el contratante
                contratante = ""
                RSAux1 = New DataTable
                ' Contratantes are sorted by name and joined with " y " in the same way; a
                ' contract without any gives an empty cell.
                SQL = "SELECT Nombre FROM contratadopor, propietarios WHERE CPorpropietario=codpropietario AND CPorContrato=@ncontrato ORDER BY nombre"

                miComando = New SqlCommand(SQL, cn)
                miComando.Parameters.AddWithValue("@ncontrato", RSLECTURA("ncontrato"))
                RSAux1.Load(miComando.ExecuteReader)
                RSAux1.TableName = "TABLALECTURAAUX"

                For Each RSAuxcont In RSAux1.Rows
                    ' si ya esta cogido un contratante le concatenamos el siguiente
                    If contratante <> "" Then contratante = contratante & " y "
                    contratante = contratante & RSAuxcont(0)
                Next
                RSAux1 = Nothing
                miComando = Nothing

                If IsDBNull(RSLECTURA("clasetrabajo")) = False Then
                    If Trim(RSLECTURA("clasetrabajo")) <> "" Then
                        trabajo = Trim(RSLECTURA("clasetrabajo"))
                    End If
                End If


                If IsDBNull(RSLECTURA("municipio")) = False Then
                    If Trim(RSLECTURA("municipio")) <> "" Then
                        sMunicipio = Trim(RSLECTURA("municipio"))
                    End If
                End If


                If IsDBNull(RSLECTURA("Emplazamiento")) = False Then
                    If Trim(RSLECTURA("Emplazamiento")) <> "" Then
                        Emplazamiento = Trim(RSLECTURA("Emplazamiento"))
                    End If
                End If

                ' Rows.Add fills the grid columns by position, so the order of these twelve values
                ' must match the column order of fxg_busqueda.
                fxg_busqueda.Rows.Add(NumeroContrato, NumeroVisado, NumeroVisadoV, Urgente, Estado, Norma, Presupuesto, NColegiado, contratante, trabajo, sMunicipio, Emplazamiento)

            Next

            LblResultados.Visible = True
            LblResultados.Text = "Exp: " & contador
            dtLectura = Nothing
            miComando = Nothing

        Catch ex As Exception
            ' The user sees the exception's number and text. Then two error records are stored,
            ' the second holding the full SQL text so the failing query can be run again.
            cad = "Incidencia: " & Err.Number & " " & Err.Description
            MsgBox(cad, vbCritical, "GESCOAAT")
            AlmacenarERROR("Incidencia-87", cad, "FALLO FUNCION BUSQUEDA EN fbusquedas2", False)
            AlmacenarERROR("Incidencia-87-BIS", vSQL1 & VSQL2 & vSQL3 & vSQL4 & vSQL5 & vSQL6, "FALLO FUNCION BUSQUEDA EN fbusquedas2", False)
        End Try

    End Sub


End Class

Imports System.Data.SqlClient

Partial Public Class fbusquedaconInterno
    Inherits System.Windows.Forms.Form

    'Procedimiento de rellenar la tabla con criterios de busqueda
    Private Sub rellenar_flexgrid_Busquedas(ByVal vSQL1 As String, ByVal VSQL2 As String, ByVal vSQL3 As String, ByVal vSQL4 As String, ByVal vSQL5 As String, ByVal vSQL6 As String)

        ' ds1 holds the rows of the main search, while ds1aux is recreated for each row to hold
        ' the two per-contract lookups (collegiates, then owners) before it is released again.
        Dim ds1 As New DataTable
        Dim ds1aux As New DataTable
        Dim MSGERROR As String
        Dim miconsultaDATA As String
        Dim micomandoAUX As SqlCommand
        Dim EXPEDIENTE As String = "" 'codigo expediente MIRORIO
        Dim AUXCOLEGIADO As String
        Dim MICODIGO As String = ""   'codigovisado
        Dim ncontrato As String = ""  'campo segundario a mb el cod.visado
        Dim NVISADO As String = ""    'n.visado
        Dim URGENCIA As String = ""   'tema urgente si o no
        Dim AUXCONTRATOS As String
        Dim ESTADODIGITAL As String = ""
        Dim NORMAEM As String = ""
        Dim PRESUPUESTOEM As String = ""
        Dim CLASETRABAJO As String = ""         'CLASE TRABAJO 
        Dim MUNICIPIOEM As String = ""          'MUNICIPIO 
        Dim EMPLAZAMIENTOEM As String = ""      'EMPLAZAMIENTO 
        Dim XESTADODIGITAL As String = ""
        Dim MIREGISTRO As Integer = 0
        Dim AUXPROPIETARIO As String

        Try

            ' The six fragments are joined in order, with no separators added, into one SQL
            ' statement that runs on the shared cnColegio connection, so the caller must pass
            ' fragments that already form valid SQL and the connection must be open before this
            ' runs.
            Dim micomandoSQL As New SqlCommand(vSQL1 & VSQL2 & vSQL3 & vSQL4 & vSQL5 & vSQL6, cnColegio)
            miconsultaDATA = "SELECT top(1500) colegiados.nombre , propietarios.nombre ccodigoobra, Ncontrato, CodExpediente, CodVisado, FECHACONTRATO, CNcontratoExportacion, Norma, Presupuesto, clasetrabajo, Emplazamiento, Contratos.Municipio, cchkurgente, cestadodigital  FROM contratos  LEFT JOIN ContratosColegiados ON NContrato=CNContrato  left join contratadopor on ncontrato=CPorContrato , colegiados , propietarios   where ccolegiado = CCColegiado And CPorPropietario = CodPropietario "
            ds1.Load(micomandoSQL.ExecuteReader())
            ds1.TableName = "TABLALECTURA"
            ' The count is taken from the main result, before any grid rows are added, and is
            ' later shown in LblResultados.
            MIREGISTRO = ds1.Rows.Count
            For Each row As DataRow In ds1.Rows

                'SI EXITE PASA DE CODIGO OBRA, SI NO ES OT O NO VARIAS COSAS
                '09/07/2007 LOS QUE ESTA ADJUDICADO SIN OBRA, NO LO RELLEMA CON CODIGO OBRA
                '05/10/2017 AÑADIR OTRAS COSAS DEL CONTRATO: CLASE TRABAJO, MUNICIPIO,VISADOR
                EXPEDIENTE = ""
                ' Every display value is cleared at the start of each row so that a NULL column in
                ' this contract does not show the value from the previous contract.
                MICODIGO = ""
                ncontrato = ""
                NVISADO = ""
                URGENCIA = ""
                ESTADODIGITAL = ""
                NORMAEM = ""
                PRESUPUESTOEM = ""
                AUXCOLEGIADO = ""
                AUXPROPIETARIO = ""
                CLASETRABAJO = ""
                MUNICIPIOEM = ""
                EMPLAZAMIENTOEM = ""        'EMPLAZAMIENTO 
                If Not IsDBNull(row("CodExpediente")) Then EXPEDIENTE = row("CodExpediente")  'codigo expediente MIRORIO
                If Not IsDBNull(row("codvisado")) Then MICODIGO = row("CodVisado")            'codigo visado
                NVISADO = ""                             'n visado
                If Not IsDBNull(row("CNcontratoExportacion")) Then
                    ' The visa number is built only when the export number is non-zero. It is
                    ' "TD-", the year of FECHACONTRATO, "/", and the export number passed to
                    ' PonerrellenocadIzq with width 5 and fill "0". For a 2017 contract this gives
                    ' a value starting "TD-2017/".
                    If Trim(row("CNcontratoExportacion")) <> 0 Then NVISADO = "TD-" & Year(row("FECHACONTRATO")) & "/" & PonerrellenocadIzq(row("CNcontratoExportacion"), 5, "0")
                End If 'N.Visado
                If Not IsDBNull(row("cchkUrgente")) Then
                    ' Any true value in cchkUrgente shows "Urgente"; false or NULL leaves the
                    ' column empty.
                    If row("cchkUrgente") Then URGENCIA = "Urgente"
                End If 'Urgente
                If Not IsDBNull(row("cestadodigital")) Then
                    Dim VVv = row("cestadodigital")
                    ' The numeric digital state is turned into its label here, so 5 gives "VISADO"
                    ' and 15 gives "FINALIZADO". Only codes 0 to 16 have a branch.
                    Select Case VVv
                        Case 0
                            XESTADODIGITAL = "ALTA"
                        Case 1
                            XESTADODIGITAL = "RECEPCIONADO"
                        Case 2
                            XESTADODIGITAL = "REGISTRADO"
                        Case 3
                            XESTADODIGITAL = "RETENIDO"
                        Case 4
                            XESTADODIGITAL = "REQUERIDO"
                        Case 5
                            XESTADODIGITAL = "VISADO"
                        Case 6
                            XESTADODIGITAL = "ANULADO"
                        Case 7
                            XESTADODIGITAL = "RENUNCIADO"
                        Case 8
                            XESTADODIGITAL = "DENEGADO"
                        Case 9
                            XESTADODIGITAL = "SUSPENDIDO"
                        Case 10
                            XESTADODIGITAL = "¡¡ ANEXOS !!"
                        Case 11
                            XESTADODIGITAL = "¡¡ CORREGIDO !!"
                        Case 12
                            XESTADODIGITAL = "REVISADO"
                        Case 13
                            XESTADODIGITAL = "VISADOR-Pend"
                        Case 14
                            XESTADODIGITAL = "VISADOR-Ok"
                        Case 15
                            XESTADODIGITAL = "FINALIZADO"
                        Case 16
                            XESTADODIGITAL = "PARALIZADO"
                    End Select
                    ESTADODIGITAL = XESTADODIGITAL
                End If

                If Not IsDBNull(row("norma")) Then
                    ' The rule is kept only after trimming, so a column that holds just spaces
                    ' shows as empty.
                    If Trim(row("norma")) <> "" Then NORMAEM = Trim(row("norma"))      'nORMA
                End If


                If Not IsDBNull(row("presupuesto")) Then
                    ' Format uses thousands grouping and two decimals in the current culture, so
                    ' 1234567.5 shows as "1,234,567.50" under English separators.
                    PRESUPUESTOEM = Format(row("Presupuesto"), "#,###0.00")  'presupuesto
                End If
                '08/11/2017  VERSION 4.2017.7.5 MOSTRAR EL NOMBRE DEL VISADOR Y LA CANTIDAD
                AUXCOLEGIADO = ""

                ds1aux = New DataTable
                ' Every collegiate linked to the contract is read in order of fechacolegiado,
                ' earliest first. The contract number is passed as a parameter, so one extra round
                ' trip is made for each result row.
                miconsultaDATA = "SELECT CColegiadoOficial, Nombre FROM contratoscolegiados, colegiados WHERE cccolegiado=ccolegiado AND Cncontrato=@ncontrato ORDER BY fechacolegiado asc"
                micomandoAUX = New SqlCommand(miconsultaDATA, cnColegio)
                micomandoAUX.Parameters.AddWithValue("@ncontrato", row("ncontrato"))
                ' Each collegiate adds "code - name" to the text, and entries are joined with " y
                ' ". Two collegiates with codes 101 and 202 give "101 - name1 y 202 - name2".
                ds1aux.Load(micomandoAUX.ExecuteReader())
                ds1aux.TableName = "TABLALECTURAAUX"
                For Each rowaux As DataRow In ds1aux.Rows
                    If AUXCOLEGIADO <> "" Then
                        AUXCOLEGIADO = AUXCOLEGIADO & " y "
                    End If
                    ' Column 1 of this lookup is Nombre and column 0 is CColegiadoOficial, which
                    ' is why the name is read from index 1 and written after the code.
                    AUXCONTRATOS = rowaux(1)
                    AUXCOLEGIADO = AUXCOLEGIADO & rowaux(0) & " - " & AUXCONTRATOS
                Next
                ds1aux = Nothing
                micomandoAUX = Nothing
                'FIN VISADOR Y COMPROBACION

                '08/11/2017  VERSION 4.2017.7.5 MOSTRAR EL NOMBRE DEL PROPIETARIO
                AUXPROPIETARIO = ""

                ds1aux = New DataTable
                ' The second lookup lists the contract's owners sorted by name. Their names are
                ' joined with " y " in the same way, giving one owner or "A y B" when there are
                ' two.
                miconsultaDATA = "SELECT Nombre FROM contratadopor, propietarios WHERE CPorpropietario=codpropietario AND CPorContrato=@ncontrato ORDER BY nombre"
                micomandoAUX = New SqlCommand(miconsultaDATA, cnColegio)
                micomandoAUX.Parameters.AddWithValue("@ncontrato", row("ncontrato"))
                ds1aux.Load(micomandoAUX.ExecuteReader())
                ds1aux.TableName = "TABLALECTURAAUX"
                For Each rowaux As DataRow In ds1aux.Rows
                    If AUXPROPIETARIO <> "" Then
                        AUXPROPIETARIO = AUXPROPIETARIO & " y "
                    End If
                    AUXPROPIETARIO = AUXPROPIETARIO & rowaux(0)
                Next
                ds1aux = Nothing
                micomandoAUX = Nothing
                'FIN PROPIETARIO
                'OBTENER CLASE TRABAJO Y MUNICIPIO
                If Not IsDBNull(row("clasetrabajo")) Then
                    ' Clase trabajo, municipio and emplazamiento follow the same
                    ' trim-and-skip-blank rule as the rule column.
                    If Trim(row("clasetrabajo")) <> "" Then CLASETRABAJO = Trim(row("clasetrabajo"))      'CLASE TRABAJO
                End If
                If Not IsDBNull(row("municipio")) Then
                    If Trim(row("municipio")) <> "" Then MUNICIPIOEM = Trim(row("municipio"))      'MUNICIPIO
                End If
                ' Once emplazamiento is read, the twelve values are added to fxg_busqueda in a
                ' fixed order. That order must match the grid's column order, or each value will
                ' land under the wrong heading.
                If Not IsDBNull(row("Emplazamiento")) Then
                    If Trim(row("Emplazamiento")) <> "" Then EMPLAZAMIENTOEM = Trim(row("Emplazamiento"))      'EMPLAZAMIENTO
                End If

                '05/10/2017 AÑADIR OTRAS COSAS DEL CONTRATO: CLASE TRABAJO, MUNICIPIO,VISADOR
                fxg_busqueda.Rows.Add(EXPEDIENTE, MICODIGO, NVISADO, URGENCIA, ESTADODIGITAL, NORMAEM, PRESUPUESTOEM, AUXCOLEGIADO, AUXPROPIETARIO, CLASETRABAJO, MUNICIPIOEM, EMPLAZAMIENTOEM)
            Next
            LblResultados.Visible = True
            ' The label shows the number of main rows returned, for example "Exp: 37".
            LblResultados.Text = "Exp: " & MIREGISTRO
            ds1 = Nothing
            micomandoSQL = Nothing
        Catch ex As Exception

            ' Inside the Catch block, VB fills Err from the caught exception, so any failure shows
            ' its number and description in a critical message box. This covers failures in the
            ' main query, in either per-row lookup, or in formatting.
            MSGERROR = "Incidencia: " & Err.Number & " " & Err.Description
            MsgBox(MSGERROR, vbCritical, "GESCOAAT")
            'ALMACENAR ERROR
            AlmacenarERROR("Incidencia-87", MSGERROR, "FALLO FUNCION BUSQUEDA EN fbusquedas2", False)
            ' A second log entry stores the full SQL text that was run, so a failing search can be
            ' reproduced from the error log.
            AlmacenarERROR("Incidencia-87-BIS", vSQL1 & VSQL2 & vSQL3 & vSQL4 & vSQL5 & vSQL6, "FALLO FUNCION BUSQUEDA EN fbusquedas2", False)
        End Try
    End Sub
End Class

' Builds an Excel listing of contracts whose visado date falls between two dates, with one sheet
' row per contract, and leaves the workbook open on screen. The main query is loaded whole into a
' DataTable. For each contract row, further queries on the same connection fetch its owners and
' its colegiados, and each colegiado's up to five linked colegiado codes trigger a third lookup.
' Excel is driven through late-bound COM, and the workbook is saved to a new temporary .xls path
' before it is shown. Any exception is logged, and the Excel instance is passed to CerrarExcel.
Imports System.Data.SqlClient

Partial Module funcionesContratos

    ''' <summary>
    ''' vFecha1 and vFecha2 go unchanged into the BETWEEN parameters, so the database converts the
    ''' strings to dates, and both ends are inclusive.
    ''' </summary>
    Public Sub imprimir_PunteoVisados_Excel_v2(ByVal vFecha1 As String, ByVal vFecha2 As String)
        Dim vtabla As New DataTable, vtablaaux As New DataTable, vtablaaux2 As New DataTable
        Dim concon As SqlCommand, concon2 As SqlCommand, concon3 As SqlCommand
        Dim oExcel As Object, oBooks
        Dim oBook As Object, oSheet As Object
        Dim indice As Integer, texto As String
        Dim textoTemp As String
        Dim conta As Integer
        Dim textoSOCIEDAD As String
        Dim importesoc As Double, porcentajesoc As Double
        Dim textoimporte As String
        Dim swconcolegiadoof As Boolean, swconmusat As Boolean
        Dim textootroscol As String

        Dim porcentage As Double
        Dim codpos As String
        Dim ctoSOCIEDAD As String
        Dim estadodigital As String
        Dim vcodigopostal As String, vmunicipio As String, vemplazamiento As String
        Dim CnewDireccion As String, CnewVia As String, CnewNumero As String, CnewPortal As String, CnewEscalera As String, CnewPiso As String, CnewPuerta As String

        texto = "LISTADO DE PUNTEO DE VISADO"
        textoTemp = "Fecha Visado desde: " & vFecha1 & " hasta " & vFecha2
        vemplazamiento = ""
        vmunicipio = ""
        estadodigital = ""
        ctoSOCIEDAD = ""
        codpos = ""
        porcentage = 0
        importesoc = 0
        porcentajesoc = 0
        swconcolegiadoof = False
        swconmusat = False

        textoSOCIEDAD = ""
        textootroscol = ""
        conta = 0

        Try
            ' The path comes from NuevoFicheroTemporal and is only used by the SaveAs at the end.
            Dim rutaInforme As String = NuevoFicheroTemporal("xls")

            'CREAO EL ARCHIVO DE EXCEL.
            oExcel = CreateObject("Excel.Application")
            oBook = oExcel.Workbooks.Add
            ' All output goes to the active sheet of the new workbook: row 1 holds the title, row
            ' 2 the headers, and data starts at row 3.
            oSheet = oBook.ActiveSheet

            oSheet.Cells(1, 1) = "LISTADO DE PUNTEO DE VISADO ENTRE LAS FECHAS " & vFecha1 & " - " & vFecha2

            oSheet.Cells(2, 1) = "VISADO"
            oSheet.Cells(2, 2) = "FECHA VISADO"
            oSheet.Cells(2, 3) = "EXPEDIENTE"
            oSheet.Cells(2, 4) = "FECHA C.F.O"
            oSheet.Cells(2, 5) = "ESTADO" 'NUEVO 11/06
            oSheet.Cells(2, 6) = "TIPO"
            oSheet.Cells(2, 7) = "TIPO INTERVENCIÓN"
            oSheet.Cells(2, 8) = "EMPLAZAMIENTO"
            oSheet.Cells(2, 9) = "CP"
            oSheet.Cells(2, 10) = "MUNICIPIO"
            oSheet.Cells(2, 11) = "PRESUPUESTO"
            oSheet.Cells(2, 12) = "SUPERFICIE"
            oSheet.Cells(2, 13) = "VOLUMEN"
            oSheet.Cells(2, 14) = "Nº VIV"
            oSheet.Cells(2, 15) = "IP"
            oSheet.Cells(2, 16) = "TO"
            oSheet.Cells(2, 17) = "DESTINO"
            oSheet.Cells(2, 18) = "PROPIETARIO"
            ' Columns 19 onward are filled in order through conta, one per colegiado entry, not by
            ' matching a colegiado number to a header.
            oSheet.Cells(2, 19) = "COLEGIADO 1"
            oSheet.Cells(2, 20) = "COLEGIADO 2"
            oSheet.Cells(2, 21) = "COLEGIADO 3"
            oSheet.Cells(2, 22) = "COLEGIADO 4"
            oSheet.Cells(2, 23) = "COLEGIADO 5"


            'Recorremos los contratos visados entre las fechas.
            indice = 3
            Dim col_indice As Integer = 17
            ' The join on ncontrato=encontrato lists only contracts that have an estadistica row,
            ' and the descending sort puts the highest CodVisado at sheet row 3.
            Dim texto_SQL As String = "SELECT ncontrato,CodExpediente,CodVisado,fechavisado," & _
                        "codpos,presupuesto,supertotal,volumen,nviviendas,clasetrabajo,tipointervencionprofesional,tipoobra, " & _
                        " CnewVia, CnewDireccion, CnewNumero, CnewPortal, CnewEscalera, CnewPiso, CnewPuerta, Municipio, " & _
                        " usoedificio, cestadodigital, fechacertificado,cncontratoexportacion,DestinoPrincipal " & _
                        " FROM contratos, estadistica " & _
                        " WHERE ncontrato=encontrato and " & _
                        "fechavisado between @fecha1 and @fecha2 " & _
                        "ORDER BY CodVisado DESC"

            concon = New SqlCommand(texto_SQL, cn)
            ' If() turns a Nothing argument into an empty string before it becomes a parameter
            ' value.
            concon.Parameters.AddWithValue("@fecha1", If(vFecha1, ""))
            concon.Parameters.AddWithValue("@fecha2", If(vFecha2, ""))
            vtabla = New DataTable
            ' Load reads the whole result and finishes the reader, so the per-row commands below
            ' can run on cn. While a reader is open on a connection, another command cannot
            ' execute on it unless multiple active result sets are enabled.
            vtabla.Load(concon.ExecuteReader())
            vtabla.TableName = "TABLALECTURA"

            For Each rw As DataRow In vtabla.Rows

                ' These are reset for each contract so that a null column does not inherit the
                ' previous contract's value.
                codpos = ""
                vmunicipio = ""
                vemplazamiento = ""
                estadodigital = ""
                CnewDireccion = ""
                CnewVia = ""
                CnewNumero = ""
                CnewPortal = ""
                CnewEscalera = ""
                CnewPiso = ""
                CnewPuerta = ""

                'EL EMPLAZAMIENTO:
                If Not IsDBNull(rw.Item("cnewvia")) Then CnewVia = CStr(rw.Item("cnewvia"))
                If Not IsDBNull(rw.Item("cnewdireccion")) Then CnewDireccion = CStr(rw.Item("cnewdireccion"))
                If Not IsDBNull(rw.Item("cnewnumero")) Then CnewNumero = CStr(rw.Item("cnewnumero"))
                If Not IsDBNull(rw.Item("cnewportal")) Then CnewPortal = CStr(rw.Item("cnewportal"))
                If Not IsDBNull(rw.Item("cnewescalera")) Then CnewEscalera = CStr(rw.Item("cnewescalera"))
                If Not IsDBNull(rw.Item("cnewpiso")) Then CnewPiso = CStr(rw.Item("cnewpiso"))
                If Not IsDBNull(rw.Item("cnewpuerta")) Then CnewPuerta = CStr(rw.Item("cnewpuerta"))
                ' Null address parts arrive as empty strings, and the three trailing arguments are
                ' always empty here.
                vemplazamiento = F_Emplazamiento(CnewVia, CnewDireccion, CnewNumero, CnewPortal, CnewEscalera, CnewPiso, CnewPuerta, "", "", "")

                'EL CÓDIGO POSTAL:
                If Not IsDBNull(rw.Item("codpos")) Then codpos = CStr(rw.Item("codpos"))

                'EL MUNICIPIO
                If Not IsDBNull(rw.Item("municipio")) Then vmunicipio = CStr(rw.Item("municipio"))

                ' A cell is set only when its source value is not null, so null columns leave
                ' blank cells.
                If Not IsDBNull(rw.Item("codVISADO")) Then oSheet.Cells(indice, 1).value = rw.Item("codVISADO")
                If Not IsDBNull(rw.Item("codexpediente")) Then oSheet.Cells(indice, 3).value = rw.Item("codexpediente")
                If Not IsDBNull(rw.Item("fechavisado")) Then oSheet.Cells(indice, 2).value = rw.Item("fechavisado")

                ' IsDate is false for DBNull, so contracts without a certificate date leave column
                ' 4 blank. Others get text in dd/MM/yyyy form.
                If IsDate(rw.Item("fechacertificado")) Then oSheet.Cells(indice, 4).value = Format(rw.Item("fechacertificado"), "dd/MM/yyyy") 'NUEVO, solo en FINALES

                ' Column 5 holds the description that F_EstadoContrato_1 returns for the
                ' cestadodigital code.
                If Not IsDBNull(rw.Item("cestadodigital")) Then 'NUEVO 11/06
                    estadodigital = F_EstadoContrato_1(rw.Item("cestadodigital"))
                    oSheet.Cells(indice, 5).value = estadodigital
                End If

                ' The variable is reused for column 6: a cncontratoexportacion of 7 gives DIGITAL,
                ' while 0 or null gives PRESENCIAL.
                estadodigital = "PRESENCIAL"
                If Not IsDBNull(rw.Item("cncontratoexportacion")) Then
                    If rw.Item("cncontratoexportacion") > 0 Then
                        estadodigital = "DIGITAL"
                    End If
                End If
                oSheet.Cells(indice, 6).value = estadodigital


                If Not IsDBNull(rw.Item("clasetrabajo")) Then
                    oSheet.Cells(indice, 7).value = rw.Item("clasetrabajo")
                End If

                ' The address, postal code and municipality are written only when a postal code
                ' exists. A contract with an address but no codpos leaves columns 8–10 empty.
                If codpos <> "" Then
                    oSheet.Cells(indice, 8).value = vemplazamiento
                    oSheet.Cells(indice, 9).value = codpos
                    oSheet.Cells(indice, 10).value = vmunicipio
                End If

                '----------Nuevas columnas.
                If Not IsDBNull(rw.Item("presupuesto")) Then oSheet.Cells(indice, 11).value = Format(rw.Item("presupuesto"), "##,##0.00 €")
                ' Columns 11–13 are written as formatted text, not numbers. For example, 1234.5
                ' becomes 1,234.50, with separators following the current culture, and the budget
                ' also gets the euro sign.
                If Not IsDBNull(rw.Item("supertotal")) Then oSheet.Cells(indice, 12).value = Format(rw.Item("supertotal"), "##,##0.00")
                If Not IsDBNull(rw.Item("volumen")) Then oSheet.Cells(indice, 13).value = Format(rw.Item("volumen"), "##,##0.00")
                If Not IsDBNull(rw.Item("nviviendas")) Then oSheet.Cells(indice, 14).value = rw.Item("nviviendas")
                If Not IsDBNull(rw.Item("tipointervencionprofesional")) Then oSheet.Cells(indice, 15).value = rw.Item("tipointervencionprofesional")
                If Not IsDBNull(rw.Item("tipoobra")) Then oSheet.Cells(indice, 16).value = rw.Item("tipoobra")
                ' UCase requires a string-convertible value, which is why it is applied only after
                ' the null check.
                If Not IsDBNull(rw.Item("DestinoPrincipal")) Then oSheet.Cells(indice, 17).value = UCase(rw.Item("DestinoPrincipal"))
                '---------
                textoTemp = "SELECT nombre, cif FROM propietarios, contratadopor WHERE cporpropietario=codpropietario AND cporcontrato=@ncontrato"
                ' The owners of the contract are joined into one cell. textootroscol is empty
                ' before the first owner and " - " afterwards, so owners A with CIF X1 and B give
                ' "A (X1) - B".
                concon2 = New SqlCommand(textoTemp, cn)
                concon2.Parameters.AddWithValue("@ncontrato", rw.Item("ncontrato"))
                vtablaaux = New DataTable
                vtablaaux.Load(concon2.ExecuteReader())
                vtablaaux.TableName = "TABLALECTURAaux"
                textoSOCIEDAD = ""
                textootroscol = ""

                For Each fila As DataRow In vtablaaux.Rows
                    If Not IsDBNull(fila.Item("nombre")) Then textoSOCIEDAD = textoSOCIEDAD & textootroscol & Trim(CStr(fila.Item("nombre")))
                    If Not IsDBNull(fila.Item("cif")) Then textoSOCIEDAD = textoSOCIEDAD & " (" & Trim(CStr(fila.Item("cif"))) & ")"
                    textootroscol = " - "
                Next
                vtablaaux = Nothing
                concon2 = Nothing
                ' Column 18 receives an empty string when the contract has no owners.
                oSheet.Cells(indice, 18).value = textoSOCIEDAD

                '+++++++++++++COLEGIADOS+++++++++++++
                textoTemp = "Select ccolegiadooficial,nombre,conmusat,musaatplus,porcentage,ccolegiado1,ccolegiado2,ccolegiado3,ccolegiado4,ccolegiado5,cPorcentaje1,cPorcentaje2,cPorcentaje3,cPorcentaje4,cPorcentaje5 from COLEGIADOS, CONTRATOSCOLEGIADOS WHERE ccolegiado=cccolegiado and cncontrato=@ncontrato"
                ' This query returns one row per colegiado on the contract, with its own
                ' percentage and up to five linked colegiado codes, each with its own percentage.
                concon2 = New SqlCommand(textoTemp, cn)
                concon2.Parameters.AddWithValue("@ncontrato", rw.Item("ncontrato"))
                vtablaaux = New DataTable
                vtablaaux.Load(concon2.ExecuteReader())
                vtablaaux.TableName = "TABLALECTURAaux"
                ' conta starts at column 19 and grows by one for every entry written, across all
                ' colegiado rows of this contract.
                conta = 19

                For Each fila As DataRow In vtablaaux.Rows

                    swconcolegiadoof = False
                    swconmusat = False
                    textoSOCIEDAD = ""
                    porcentage = 0

                    ' A non-numeric or null percentage counts as 0.
                    If IsNumeric(fila.Item("porcentage")) Then porcentage = CDbl(fila.Item("porcentage"))
                    If Not IsDBNull(fila.Item("ccolegiadooficial")) Then textoSOCIEDAD = "(" & fila.Item("ccolegiadooficial") & ") "
                    If Not IsDBNull(fila.Item("nombre")) Then textoSOCIEDAD = textoSOCIEDAD & Trim(CStr(fila.Item("nombre")))
                    ' This builds text such as "(123) NAME 60 %", with " - CON SRC" appended when
                    ' conmusat is true.
                    textoSOCIEDAD = textoSOCIEDAD & " " & porcentage & " %"
                    If Not IsDBNull(fila.Item("conmusat")) Then
                        If CBool(fila.Item("conmusat")) Then
                            textoSOCIEDAD = textoSOCIEDAD & " - CON SRC"
                        End If
                    End If

                    ' Each non-null, non-zero linked code ccolegiado1..5 is looked up in
                    ' colegiados.
                    For i = 1 To 5
                        If Not IsDBNull(fila.Item("ccolegiado" & i)) Then

                            If fila.Item("ccolegiado" & i) <> 0 Then

                                textoTemp = "SELECT ccolegiadooficial,nombre,conmusat,musaatplus FROM colegiados WHERE ccolegiado=@ccolegiado"
                                concon3 = New SqlCommand(textoTemp, cn)
                                concon3.Parameters.AddWithValue("@ccolegiado", fila.Item("ccolegiado" & i))
                                vtablaaux2 = New DataTable
                                vtablaaux2.Load(concon3.ExecuteReader())
                                vtablaaux2.TableName = "TABLALECTURAaux2"
                                importesoc = 0
                                textoimporte = ""
                                For Each fila2 As DataRow In vtablaaux2.Rows

                                    ' The linked colegiado's share is the parent percentage times
                                    ' cPorcentajeN over 100, rounded to two decimals. For example,
                                    ' 60 and 50 give 30. It stays 0 when cPorcentajeN is not
                                    ' numeric.
                                    If IsNumeric(fila.Item("cporcentaje" & i)) Then importesoc = Math.Round((porcentage * fila.Item("cporcentaje" & i)) / 100, 2)

                                    If Not IsDBNull(fila2.Item("ccolegiadooficial")) Then textoimporte = "(" & fila2.Item("ccolegiadooficial") & ") "
                                    If Not IsDBNull(fila2.Item("nombre")) Then textoimporte = textoimporte & Trim(CStr(fila2.Item("nombre")))
                                    textoimporte = textoimporte & " " & importesoc & " %"
                                    swconcolegiadoof = True
                                    If Not IsDBNull(fila2.Item("conmusat")) Then
                                        If CBool(fila2.Item("conmusat")) Then
                                            textoimporte = textoimporte & " - CON SRC"
                                        End If
                                    End If
                                Next
                                ' The result reads like "(456) OTHER 30 % - SOCIEDAD: (123) NAME
                                ' 60 %", tying the linked colegiado to the parent entry built
                                ' above.
                                textoimporte = textoimporte & " - SOCIEDAD: " & textoSOCIEDAD
                                vtablaaux2 = Nothing
                                concon3 = Nothing
                                ' The flag is set only inside the loop over lookup rows, so a
                                ' linked code that matches no colegiado row writes nothing for
                                ' that code unless an earlier code already set it.
                                If swconcolegiadoof = True Then
                                    oSheet.Cells(indice, conta).value = textoimporte
                                    conta = conta + 1
                                    swconcolegiadoof = True
                                End If
                            End If
                        End If
                    Next
                    ' When none of the linked codes produced an entry, the colegiado's own text
                    ' goes into the next column instead.
                    If swconcolegiadoof = False Then
                        oSheet.Cells(indice, conta).value = textoSOCIEDAD
                        conta = conta + 1
                    End If
                Next
                vtablaaux = Nothing
                concon2 = Nothing
                ' Each contract takes exactly one sheet row, however many colegiados it has.
                indice = indice + 1
            Next
            vtabla = Nothing
            concon = Nothing

            ' With alerts off, SaveAs overwrites an existing file at rutaInforme without
            ' prompting.
            oExcel.Application.DisplayAlerts = False 'para que cuando se abra no pida si sobreescribir
            oBook.SaveAs(rutaInforme, ConflictResolution:=Microsoft.Office.Interop.Excel.XlSaveConflictResolution.xlLocalSessionChanges)

            ' The workbook is left open and visible for the user. Only the local references are
            ' dropped.
            oExcel.Visible = True

            oBook = Nothing
            oExcel = Nothing


        Catch ex As Exception
            ' The error is stored with a fixed code and message and is not rethrown, so the caller
            ' sees no failure. The Excel instance is handed to CerrarExcel.
            AlmacenarERROR("Incidencia-185.2", ex.Message, "fbusquedacon - imprimir_PunteoVisados", False)
            CerrarExcel(oExcel)
        End Try
    End Sub

End Module

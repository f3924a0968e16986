Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class frm_registros_generales
    Inherits System.Windows.Forms.Form


#Region " busqueda "

    ''' <summary>
    ''' Rebuilds the results grid from the filters on screen: the date range Desde–Hasta, the
    ''' document type and one optional free-text field. It picks the register table from
    ''' tipo_operacion and runs the query on the shared command Carga and connection cn. The reader
    ''' and the sql text live in form-level fields that busqueda_registro_externo also uses.
    ''' </summary>
    Private Sub busqueda_registro()
        Try
            ' When Bloqueo_Busqueda is True the method does nothing, so the grid keeps its current
            ' rows. buscar_Click clears the flag before calling.
            If Bloqueo_Busqueda = False Then
                ' The grid is emptied before the query runs, so a failed query leaves it empty
                ' rather than showing stale rows.
                G_Busqueda.Rows.Clear()
                Busqueda.Visible = True
                Label9.Visible = True

                ' Doubles single quotes so that typed text such as O'Brien stays inside the quoted
                ' SQL literal that it is concatenated into.
                Dim textoDocumento As String = Documentacion.Text.Replace("'", "''")
                Dim textoOtros As String = TB_Otros.Text.Replace("'", "''")

                ' Six independent If blocks each build the whole query for one register table. If
                ' tipo_operacion matches none of them, sql is not reassigned and keeps its
                ' previous value.
                If tipo_operacion.Equals("Entrada") Then
                    ' The date range is half-open. With Desde D1 and Hasta D2, rows match from D1
                    ' 00:00:00 up to but not including the midnight that follows D2, so records
                    ' stamped at any time on the Hasta day are still included.
                    sql = "SELECT ISNULL(RENumeroEntrada,''),ISNULL(REFechaEntrada,''),ISNULL(REDocumento,''),ISNULL(REOrigen,''),ISNULL(REConceptoAsunto,''),ISNULL(RECodExpediente,''),ISNULL(RECColegiadoOficial,''),ISNULL(RECCliente,''),ISNULL(REDepartamento,''),ISNULL(RERuta,''),ISNULL(ccodigoCSV,'') from Registro_Entradas WHERE REFechaEntrada >='" & Desde.Text.ToString & " 00:00:00' AND REFechaEntrada < DATEADD(day,1,'" & Hasta.Text.ToString & " 00:00:00') "

                    If Documentacion.Text <> "Todos" And Documentacion.Text <> "" Then
                        sql = sql & "AND REDocumento ='" & textoDocumento & "'"
                    End If

                    ' The free-text filter applies only when a real field is chosen in Otros and
                    ' TB_Otros has text. Only one of the following comparisons can match, so at
                    ' most one LIKE clause is added.
                    If Otros.Text <> "Otros" And Otros.Text <> "" And TB_Otros.Text <> "" Then
                        ' Each option maps to one column and matches anywhere inside it. For
                        ' example, Otros "Origen/Destino" with text "abc" appends AND REOrigen
                        ' LIKE '%abc%'.
                        If Otros.Text = "Numero Registro" Then
                            sql = sql & "AND RENumeroEntrada LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Origen/Destino" Then
                            sql = sql & "AND REOrigen LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Concepto/Asunto" Then
                            sql = sql & "AND REConceptoAsunto LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Nº Expediente" Then
                            sql = sql & "AND RECodExpediente LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Codigo Cliente" Then
                            sql = sql & "AND RECCliente LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Codigo Colegiado Oficial" Then
                            sql = sql & "AND RECColegiadoOficial LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Departamento" Then
                            sql = sql & "AND REDepartamento LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Código CSV" Then
                            sql = sql & "AND ccodigoCSV LIKE '%" & textoOtros & "%'"
                        End If
                    End If
                    ' Newest register numbers first. The ordering is on the number column, not on
                    ' the date.
                    sql = sql & " ORDER BY RENumeroEntrada DESC "
                End If
                ' Same query and filters as "Entrada", run against the agency entries table, which
                ' has the same column names.
                If tipo_operacion.Equals("Entrada Agencia") Then
                    sql = "SELECT ISNULL(RENumeroEntrada,''),ISNULL(REFechaEntrada,''),ISNULL(REDocumento,''),ISNULL(REOrigen,''),ISNULL(REConceptoAsunto,''),ISNULL(RECodExpediente,''),ISNULL(RECColegiadoOficial,''),ISNULL(RECCliente,''),ISNULL(REDepartamento,''),ISNULL(RERuta,''),ISNULL(ccodigoCSV,'') from Registro_Entradas_Agencia WHERE REFechaEntrada >='" & Desde.Text.ToString & " 00:00:00' AND REFechaEntrada < DATEADD(day,1,'" & Hasta.Text.ToString & " 00:00:00') "

                    If Documentacion.Text <> "Todos" And Documentacion.Text <> "" Then
                        sql = sql & "AND REDocumento ='" & textoDocumento & "'"
                    End If

                    If Otros.Text <> "Otros" And Otros.Text <> "" And TB_Otros.Text <> "" Then
                        If Otros.Text = "Numero Registro" Then
                            sql = sql & "AND RENumeroEntrada LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Origen/Destino" Then
                            sql = sql & "AND REOrigen LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Concepto/Asunto" Then
                            sql = sql & "AND REConceptoAsunto LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Nº Expediente" Then
                            sql = sql & "AND RECodExpediente LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Codigo Cliente" Then
                            sql = sql & "AND RECCliente LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Codigo Colegiado Oficial" Then
                            sql = sql & "AND RECColegiadoOficial LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Departamento" Then
                            sql = sql & "AND REDepartamento LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Código CSV" Then
                            sql = sql & "AND ccodigoCSV LIKE '%" & textoOtros & "%'"
                        End If
                    End If
                    sql = sql & " ORDER BY RENumeroEntrada DESC "
                End If
                ' Outgoing registers use the RS-prefixed columns. The "Origen/Destino" option
                ' filters the recipient column RSDestinatario.
                If tipo_operacion.Equals("Salida") Then
                    sql = "SELECT ISNULL(RSNumeroSalida,''),ISNULL(RSFechaSalida,''),ISNULL(RSDocumento,''),ISNULL(RSDestinatario,''),ISNULL(RSConceptoAsunto,''),ISNULL(RSCodExpediente,''),ISNULL(RSCColegiadoOficial,''),ISNULL(RSCCliente,''),ISNULL(RSDepartamento,''),ISNULL(RSRuta,''),ISNULL(ccodigoCSV,'') from Registro_Salidas WHERE RSFechaSalida >='" & Desde.Text.ToString & " 00:00:00' AND RSFechaSalida < DATEADD(day,1,'" & Hasta.Text.ToString & " 00:00:00') "
                    If Documentacion.Text <> "Todos" And Documentacion.Text <> "" Then
                        sql = sql & "AND RSDocumento ='" & textoDocumento & "'"
                    End If
                    If Otros.Text <> "Otros" And Otros.Text <> "" And TB_Otros.Text <> "" Then
                        If Otros.Text = "Numero Registro" Then
                            sql = sql & "AND RSNumeroSalida LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Origen/Destino" Then
                            sql = sql & "AND RSDestinatario LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Concepto/Asunto" Then
                            sql = sql & "AND RSConceptoAsunto LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Nº Expediente" Then
                            sql = sql & "AND RSCodExpediente LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Codigo Cliente" Then
                            sql = sql & "AND RSCCliente LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Codigo Colegiado Oficial" Then
                            sql = sql & "AND RSCColegiadoOficial LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Departamento" Then
                            sql = sql & "AND RSDepartamento LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Código CSV" Then
                            sql = sql & "AND ccodigoCSV LIKE '%" & textoOtros & "%'"
                        End If
                    End If
                    ' Sorts by outgoing register number, newest first.
                    sql = sql & " ORDER BY  RSNumeroSalida DESC "
                End If
                If tipo_operacion.Equals("Salida Agencia") Then
                    sql = "SELECT ISNULL(RSNumeroSalida,''),ISNULL(RSFechaSalida,''),ISNULL(RSDocumento,''),ISNULL(RSDestinatario,''),ISNULL(RSConceptoAsunto,''),ISNULL(RSCodExpediente,''),ISNULL(RSCColegiadoOficial,''),ISNULL(RSCCliente,''),ISNULL(RSDepartamento,''),ISNULL(RSRuta,''),ISNULL(ccodigoCSV,'') from Registro_Salidas_Agencia WHERE RSFechaSalida >='" & Desde.Text.ToString & " 00:00:00' AND RSFechaSalida < DATEADD(day,1,'" & Hasta.Text.ToString & " 00:00:00') "
                    If Documentacion.Text <> "Todos" And Documentacion.Text <> "" Then
                        sql = sql & "AND RSDocumento ='" & textoDocumento & "'"
                    End If
                    If Otros.Text <> "Otros" And Otros.Text <> "" And TB_Otros.Text <> "" Then
                        If Otros.Text = "Numero Registro" Then
                            sql = sql & "AND RSNumeroSalida LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Origen/Destino" Then
                            sql = sql & "AND RSDestinatario LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Concepto/Asunto" Then
                            sql = sql & "AND RSConceptoAsunto LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Nº Expediente" Then
                            sql = sql & "AND RSCodExpediente LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Codigo Cliente" Then
                            sql = sql & "AND RSCCliente LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Codigo Colegiado Oficial" Then
                            sql = sql & "AND RSCColegiadoOficial LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Departamento" Then
                            sql = sql & "AND RSDepartamento LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Código CSV" Then
                            sql = sql & "AND ccodigoCSV LIKE '%" & textoOtros & "%'"
                        End If
                    End If
                    sql = sql & " ORDER BY RSNumeroSalida DESC "
                End If
                ' The foundation tables share one column layout (RNumero, RFecha,
                ' ROrigenDestinatario…) for both entries and exits. Only the table name differs
                ' between this block and the next.
                If tipo_operacion.Equals("Entrada Fundacion") Then
                    sql = "SELECT ISNULL(RNumero,''),ISNULL(RFecha,''),ISNULL(RDocumento,''),ISNULL(ROrigenDestinatario,''),ISNULL(RConceptoAsunto,''),ISNULL(RCodExpediente,''),ISNULL(RCColegiadoOficial,''),ISNULL(RCCliente,''),ISNULL(RDepartamento,''),ISNULL(RRuta,''),ISNULL(ccodigoCSV,'') from Registro_Entradas_Fundacion WHERE RFecha >='" & Desde.Text.ToString & " 00:00:00' AND RFecha < DATEADD(day,1,'" & Hasta.Text.ToString & " 00:00:00') "
                    If Documentacion.Text <> "Todos" And Documentacion.Text <> "" Then
                        sql = sql & "AND RDocumento ='" & textoDocumento & "'"
                    End If
                    If Otros.Text <> "Otros" And Otros.Text <> "" And TB_Otros.Text <> "" Then
                        If Otros.Text = "Numero Registro" Then
                            sql = sql & "AND RNumero LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Origen/Destino" Then
                            sql = sql & "AND ROrigenDestinatario LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Concepto/Asunto" Then
                            sql = sql & "AND RConceptoAsunto LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Nº Expediente" Then
                            sql = sql & "AND RCodExpediente LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Codigo Cliente" Then
                            sql = sql & "AND RCCliente LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Codigo Colegiado Oficial" Then
                            sql = sql & "AND RCColegiadoOficial LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Departamento" Then
                            sql = sql & "AND RDepartamento LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Código CSV" Then
                            sql = sql & "AND ccodigoCSV LIKE '%" & textoOtros & "%'"
                        End If
                    End If
                    sql = sql & " ORDER BY RNumero DESC "
                End If

                ' Same as the foundation entries block, but reads Registro_Salidas_Fundacion.
                If tipo_operacion.Equals("Salida Fundacion") Then
                    sql = "SELECT ISNULL(RNumero,''),ISNULL(RFecha,''),ISNULL(RDocumento,''),ISNULL(ROrigenDestinatario,''),ISNULL(RConceptoAsunto,''),ISNULL(RCodExpediente,''),ISNULL(RCColegiadoOficial,''),ISNULL(RCCliente,''),ISNULL(RDepartamento,''),ISNULL(RRuta,''),ISNULL(ccodigoCSV,'') from Registro_Salidas_Fundacion WHERE RFecha >='" & Desde.Text.ToString & " 00:00:00' AND RFecha < DATEADD(day,1,'" & Hasta.Text.ToString & " 00:00:00') "
                    If Documentacion.Text <> "Todos" And Documentacion.Text <> "" Then
                        sql = sql & "AND RDocumento ='" & textoDocumento & "'"
                    End If
                    If Otros.Text <> "Otros" And Otros.Text <> "" And TB_Otros.Text <> "" Then
                        If Otros.Text = "Numero Registro" Then
                            sql = sql & "AND RNumero LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Origen/Destino" Then
                            sql = sql & "AND ROrigenDestinatario LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Concepto/Asunto" Then
                            sql = sql & "AND RConceptoAsunto LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Nº Expediente" Then
                            sql = sql & "AND RCodExpediente LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Codigo Cliente" Then
                            sql = sql & "AND RCCliente LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Codigo Colegiado Oficial" Then
                            sql = sql & "AND RCColegiadoOficial LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Departamento" Then
                            sql = sql & "AND RDepartamento LIKE '%" & textoOtros & "%'"
                        End If
                        If Otros.Text = "Código CSV" Then
                            sql = sql & "AND ccodigoCSV LIKE '%" & textoOtros & "%'"
                        End If
                    End If
                    sql = sql & " ORDER BY RNumero DESC "
                End If

                ' Carga is a command shared at form level. Its connection and text are reset on
                ' every search, so earlier settings do not carry over.
                Carga.Connection = cn

                Carga.CommandText = sql

                ' The reader is stored in the form-level field so that the Catch block can close
                ' it if reading fails part-way.
                reader = Carga.ExecuteReader()

                ' Each row becomes an 11-element array, indices 0 to 10, which matches the 11
                ' selected columns and the grid's column order.
                While reader.Read()
                    Dim Arreglo(10) As Object

                    ' The ISNULL wrappers in the SELECT turn NULLs into values, so GetString and
                    ' the other typed getters do not fail on DBNull.
                    Arreglo(0) = reader.GetString(0)
                    ' For a NULL date, ISNULL(date,'') returns the date SQL Server converts ''
                    ' into, not NULL, so GetDateTime still succeeds. The grid shows the date as
                    ' text in the current culture's format.
                    Arreglo(1) = reader.GetDateTime(1).ToString()
                    Arreglo(2) = reader.GetString(2)
                    Arreglo(3) = reader.GetString(3)
                    Arreglo(4) = reader.GetString(4)
                    Arreglo(5) = reader.GetString(5)
                    Arreglo(6) = reader.GetString(6)
                    ' The client code is read as an integer, so this column must come back as int.
                    ' ISNULL with '' turns a NULL client into 0.
                    Arreglo(7) = reader.GetInt32(7)
                    Arreglo(8) = reader.GetString(8)
                    Arreglo(9) = reader.GetString(9)
                    Arreglo(10) = reader.GetString(10)

                    ' Adds one grid row per record, in the ORDER BY order.
                    G_Busqueda.Rows.Add(Arreglo)

                End While

                ' The reader has to be closed before the next query on cn; the connection cannot
                ' run another command while a reader is still open on it.
                reader.Close()
                ' Keeps the last query text that this method ran successfully.
                ' busqueda_registro_externo does not update it.
                L_SQL = sql
            End If
        Catch ex As Exception
            ' Closes a reader left open by a failure while reading, so the next search on the same
            ' connection can open a new one.
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
            AlmacenarERROR("Incidencia-217", ex.Message, "Reg. Ent/Sal", False)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the grid using a filter clause supplied by another caller instead of the on-screen
    ''' filters. The WHERE text is appended right after the table name, so it must include the WHERE
    ''' keyword itself, for example " WHERE RFecha &gt;= …". An empty string returns every row of
    ''' the table.
    ''' </summary>
    Public Sub busqueda_registro_externo(WHERE As String)
        Try
            ' Refresh repaints the emptied grid before the query runs, so old rows disappear even
            ' while the query is still executing.
            G_Busqueda.Rows.Clear()
            G_Busqueda.Refresh()
            Busqueda.Visible = True
            Label9.Visible = True

            ' As in busqueda_registro, the table is chosen by tipo_operacion through separate If
            ' blocks. An unmatched value leaves sql unchanged.
            If tipo_operacion.Equals("Entrada") Then
                sql = "SELECT ISNULL(RENumeroEntrada,''),ISNULL(REFechaEntrada,''),ISNULL(REDocumento,''),ISNULL(REOrigen,''),ISNULL(REConceptoAsunto,''),ISNULL(RECodExpediente,''),ISNULL(RECColegiadoOficial,''),ISNULL(RECCliente,''),ISNULL(REDepartamento,''),ISNULL(RERuta,''),ISNULL(ccodigoCSV,'') from Registro_Entradas  "
                ' The caller's text is appended verbatim. It must use the column names of the
                ' selected table, such as RE…, RS… or R….
                sql = sql & WHERE
                sql = sql & " ORDER BY RENumeroEntrada DESC "
            End If
            If tipo_operacion.Equals("Entrada Agencia") Then
                sql = "SELECT ISNULL(RENumeroEntrada,''),ISNULL(REFechaEntrada,''),ISNULL(REDocumento,''),ISNULL(REOrigen,''),ISNULL(REConceptoAsunto,''),ISNULL(RECodExpediente,''),ISNULL(RECColegiadoOficial,''),ISNULL(RECCliente,''),ISNULL(REDepartamento,''),ISNULL(RERuta,''),ISNULL(ccodigoCSV,'') from Registro_Entradas_Agencia  "
                sql = sql & WHERE
                sql = sql & " ORDER BY RENumeroEntrada DESC "
            End If
            If tipo_operacion.Equals("Salida") Then
                sql = "SELECT ISNULL(RSNumeroSalida,''),ISNULL(RSFechaSalida,''),ISNULL(RSDocumento,''),ISNULL(RSDestinatario,''),ISNULL(RSConceptoAsunto,''),ISNULL(RSCodExpediente,''),ISNULL(RSCColegiadoOficial,''),ISNULL(RSCCliente,''),ISNULL(RSDepartamento,''),ISNULL(RSRuta,''),ISNULL(ccodigoCSV,'') from Registro_Salidas  "
                sql = sql & WHERE
                sql = sql & " ORDER BY RSNumeroSalida DESC "
            End If
            If tipo_operacion.Equals("Salida Agencia") Then
                sql = "SELECT ISNULL(RSNumeroSalida,''),ISNULL(RSFechaSalida,''),ISNULL(RSDocumento,''),ISNULL(RSDestinatario,''),ISNULL(RSConceptoAsunto,''),ISNULL(RSCodExpediente,''),ISNULL(RSCColegiadoOficial,''),ISNULL(RSCCliente,''),ISNULL(RSDepartamento,''),ISNULL(RSRuta,''),ISNULL(ccodigoCSV,'') from Registro_Salidas_Agencia  "
                sql = sql & WHERE
                sql = sql & " ORDER BY RSNumeroSalida DESC "
            End If
            If tipo_operacion.Equals("Entrada Fundacion") Then
                sql = "SELECT ISNULL(RNumero,''),ISNULL(RFecha,''),ISNULL(RDocumento,''),ISNULL(ROrigenDestinatario,''),ISNULL(RConceptoAsunto,''),ISNULL(RCodExpediente,''),ISNULL(RCColegiadoOficial,''),ISNULL(RCCliente,''),ISNULL(RDepartamento,''),ISNULL(RRuta,''),ISNULL(ccodigoCSV,'') from Registro_Entradas_Fundacion  "
                sql = sql & WHERE
                sql = sql & " ORDER BY RNumero DESC "
            End If
            If tipo_operacion.Equals("Salida Fundacion") Then
                sql = "SELECT ISNULL(RNumero,''),ISNULL(RFecha,''),ISNULL(RDocumento,''),ISNULL(ROrigenDestinatario,''),ISNULL(RConceptoAsunto,''),ISNULL(RCodExpediente,''),ISNULL(RCColegiadoOficial,''),ISNULL(RCCliente,''),ISNULL(RDepartamento,''),ISNULL(RRuta,''),ISNULL(ccodigoCSV,'') from Registro_Salidas_Fundacion  "
                sql = sql & WHERE
                sql = sql & " ORDER BY RNumero DESC "
            End If

            ' Uses the same shared command and connection as busqueda_registro, so the two
            ' searches must not run at the same time.
            Carga.Connection = cn

            Carga.CommandText = sql

            ' Column reads below follow the same rules as in busqueda_registro: the date is read
            ' as DateTime, the client code as Int32, and the rest as strings.
            reader = Carga.ExecuteReader()

            While reader.Read()
                Dim Arreglo(10) As Object

                Arreglo(0) = reader.GetString(0)
                Arreglo(1) = reader.GetDateTime(1).ToString()
                Arreglo(2) = reader.GetString(2)
                Arreglo(3) = reader.GetString(3)
                Arreglo(4) = reader.GetString(4)
                Arreglo(5) = reader.GetString(5)
                Arreglo(6) = reader.GetString(6)
                Arreglo(7) = reader.GetInt32(7)
                Arreglo(8) = reader.GetString(8)
                Arreglo(9) = reader.GetString(9)
                Arreglo(10) = reader.GetString(10)

                G_Busqueda.Rows.Add(Arreglo)

            End While

            ' L_SQL is not set here, unlike in busqueda_registro.
            reader.Close()
        Catch ex As Exception
            ' Closes any reader still open after a failure, then logs the error under a code
            ' separate from the one busqueda_registro uses.
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
            AlmacenarERROR("Incidencia-175", ex.Message, "Reg. Ent/Sal", False)
        End Try
    End Sub

    ''' <summary>
    ''' The search button always runs a search with the on-screen filters.
    ''' </summary>
    Private Sub buscar_Click(sender As System.Object, e As System.EventArgs) Handles buscar.Click
        ' Clears the lock first, because busqueda_registro exits without searching while
        ' Bloqueo_Busqueda is True.
        Bloqueo_Busqueda = False
        busqueda_registro()

    End Sub

#End Region


End Class

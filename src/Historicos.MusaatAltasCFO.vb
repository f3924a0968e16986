' Builds two sets of notification records from contract data for the month and year chosen on the
' form, and hands each accepted record to volcarRegistroTabla. The first pass reads contracts
' whose FechaVisado falls in that month. The second pass reads contracts whose FechaCertificado
' falls in it. Both passes apply the same row filters and add a text for each excluded row to
' vAvisos. They differ in the tag, option code, SRC and end-date fields they fill, and the two
' counters appear in Label10 and Label12 only after both passes succeed.
Imports System.Data.SqlClient

Partial Public Class Historicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Receives NumBajas, the counter that the certificate-date pass hands to volcarRegistroTabla.
    ''' </summary>
    Friend WithEvents Label12 As System.Windows.Forms.Label
    ''' <summary>
    ''' Receives NumAltas, the counter that the approval-date pass hands to volcarRegistroTabla.
    ''' </summary>
    Friend WithEvents Label10 As System.Windows.Forms.Label

#Region "Declaraciones"

#End Region
#Region "Funciones"

    ''' <summary>
    ''' vErrores and vAvisos are ByRef so that growth with ReDim Preserve is seen by the caller.
    ''' vAvisos must already be allocated, because UBound on an unallocated array raises an error,
    ''' and the Try below turns that into the generic failure message.
    ''' </summary>
    Private Sub ProcesarDiscoMusaat_Altas_CFO(ByRef vErrores() As String, ByRef vAvisos() As String)
        Dim cm As New SqlCommand
        Dim tabla As New DataTable
        Dim NumBajas, NumAltas As Integer
        Dim bCorrecto As Boolean
        ' Has thirteen slots (0 to 12). Each row re-dimensions it, so no field from the previous
        ' row carries over. Slots 11 and 12 are never filled here.
        Dim registro(12) As String
        Dim salir As Boolean
        salir = False

        Dim sSql As String
        Dim fecha1 As String
        Dim fecha2 As String
        NumAltas = 0
        NumBajas = 0

        ' Validation returns before the wait cursor is set, so the Default reset here only undoes
        ' a cursor a caller may have set.
        If Trim(ComboBoxMes.Text) = "" Then
            MsgBox("Seleccione un mes concreto.", MsgBoxStyle.Information, "ERROR")
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        If Trim(ComboBoxAno.Text) = "" Then
            MsgBox("Seleccione un año concreto.", MsgBoxStyle.Information, "ERROR")
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor

        ' Builds quoted day/month/year literals that span the whole month, with the month not
        ' zero-padded. For example, SelectedIndex 2 with year 2023 gives '01/3/2023', and fecha2
        ' takes its day from DiasMaximos(3, "2023") with the same month and year.
        fecha1 = "'01/" & ComboBoxMes.SelectedIndex + 1 & "/" & Trim(ComboBoxAno.Text) & "'"
        fecha2 = "'" & (DiasMaximos(ComboBoxMes.SelectedIndex + 1, Trim(ComboBoxAno.Text))) & "/" & ComboBoxMes.SelectedIndex + 1 & "/" & Trim(ComboBoxAno.Text) & "'"

        Try

            'COMPROBAMOS LAS ALTAS POR VISADO

            'MEDICO
            sSql = "SELECT contratos.CodExpediente, contratos.Provincia, contratos.Intercolegial, Contratos.TipoModificacion, " _
                  & "contratos.NContrato, COLEGIADOS.CColegiado, estadistica.TipoObra, " _
                  & "estadistica.TipoIntervencionProfesional, " _
                  & "contratos.FechaVisado, contratos.CodVisado, contratoscolegiados.SRC, " _
                  & "contratoscolegiados.PORCENTAGE, contratos.cgmusaat from CONTRATOS,CONTRATOSCOLEGIADOS,COLEGIADOS,ESTADISTICA where fechavisado>=" _
                  & fecha1 & " and fechavisado<=" & fecha2 & " AND CNCONTRATO=NCONTRATO AND CCCOLEGIADO=CCOLEGIADO AND CNCONTRATO=ENCONTRATO AND (TipoModificacion <> 6 OR TipoModificacion IS NULL) ORDER BY CodVisado"

            ' With cnColegio the query adds CGMUSAAT=1, so only flagged contracts come back; the
            ' other connection ignores the flag. Both queries exclude TipoModificacion 6 but keep
            ' NULL. They order by CodVisado, so records are handed over in that order.
            If conexion = "cnColegio" Then
                sSql = "SELECT contratos.CodExpediente, contratos.Provincia, contratos.Intercolegial, Contratos.TipoModificacion, " _
                  & "contratos.NContrato, COLEGIADOS.CColegiado, estadistica.TipoObra, " _
                  & "estadistica.TipoIntervencionProfesional, " _
                  & "contratos.FechaVisado, contratos.CodVisado, contratoscolegiados.SRC, " _
                  & "contratoscolegiados.PORCENTAGE, contratos.cgmusaat from CONTRATOS,CONTRATOSCOLEGIADOS,COLEGIADOS,ESTADISTICA where fechavisado>=" _
                  & fecha1 & " and fechavisado<=" & fecha2 & " AND contratos.CGMUSAAT=1 AND CNCONTRATO=NCONTRATO AND CCCOLEGIADO=CCOLEGIADO AND CNCONTRATO=ENCONTRATO AND (TipoModificacion <> 6 OR TipoModificacion IS NULL) ORDER BY CodVisado"

                cm = New SqlCommand(sSql, cnColegio)
            Else
                cm = New SqlCommand(sSql, cn)
            End If

            ' Load reads every row into memory before the loop starts.
            tabla.Load(cm.ExecuteReader())

            For Each rVisado As DataRow In tabla.Rows

                ReDim registro(12)
                registro(0) = "MUSAAT"
                bCorrecto = True

                ' Rows with a zero or negative share are skipped with no warning.
                If rVisado.Item("Porcentage") > 0 Then

                    ' The cgmusaat rule depends on the colegio's province, and the two cases work
                    ' in opposite directions. Badajoz excludes a contract when the flag is true,
                    ' and Albacete excludes it when the flag is false or NULL. Any other province
                    ' ignores the flag.
                    Select Case UCase(G_ProvinciaColegio)

                        Case "BADAJOZ"
                            If Not IsDBNull(rVisado.Item("cgmusaat")) AndAlso CBool(rVisado.Item("cgmusaat")) Then
                                bCorrecto = False
                                ReDim Preserve vAvisos(UBound(vAvisos) + 1)
                                vAvisos(UBound(vAvisos)) = "AVISO: El contrato " & rVisado.Item("CodExpediente") & ", está marcado como NO comunicar."
                            End If
                        Case "ALBACETE" '09022018
                            If CBool(IIf(Not IsDBNull(rVisado.Item("cgmusaat")) AndAlso CBool(rVisado.Item("cgmusaat")), True, False)) Then
                            Else
                                bCorrecto = False
                                ReDim Preserve vAvisos(UBound(vAvisos) + 1)
                                vAvisos(UBound(vAvisos)) = "AVISO: El contrato " & rVisado.Item("CodExpediente") & ", está marcado como NO comunicar."
                            End If
                        Case Else
                    End Select
                    ' An intercolegial contract is excluded only when its Provincia is non-NULL
                    ' and differs from G_ProvinciaColegio, ignoring case. A NULL province passes.
                    ' Several rules can fire for one row, and each adds its own warning.
                    If CBool(IIf(Not IsDBNull(rVisado.Item("Intercolegial")) AndAlso CBool(rVisado.Item("Intercolegial")), True, False)) Then
                        If Not IsDBNull(rVisado.Item("Provincia")) AndAlso UCase(rVisado.Item("Provincia")) <> UCase(G_ProvinciaColegio) Then
                            bCorrecto = False
                            ReDim Preserve vAvisos(UBound(vAvisos) + 1)
                            vAvisos(UBound(vAvisos)) = "AVISO: El contrato " & rVisado.Item("CodExpediente") & ", es Intercolegial, no procede dar el ALTA"
                        End If


                    End If


                    ' Only rows that passed every check above produce a record, and this pass
                    ' fixes the option code at 1.
                    If bCorrecto Then
                        If Not IsDBNull(rVisado.Item("ncontrato")) Then registro(1) = rVisado.Item("ncontrato")
                        If Not IsDBNull(rVisado.Item("cColegiado")) Then registro(2) = rVisado.Item("cColegiado")
                        'registro (3) donde no se informa tiene que ir el 1 de opcion, solo en las altas y bajas de oficio va el 3
                        registro(3) = 1 'tipoopcion
                        'OJO que esta puede calcularse y meter el calculado y no el del estadistica 
                        'OJO que no es el campo TotalPEC se calcula en ("METROS CATASTRALES" de la estadistica) * 17.50 * PORCENTAJE del contratocolegiados.porcentaje / 100
                        If IsNumeric(rVisado.Item("SRC")) Then
                            ' SRC is copied only when it is numeric; NULL or text becomes 0.
                            registro(4) = rVisado.Item("SRC") ' SRC
                        Else
                            registro(4) = 0 ' SRC
                        End If
                        If Not IsDBNull(rVisado.Item("Porcentage")) Then registro(5) = rVisado.Item("Porcentage") ' PORCENTAJE
                        If Not IsDBNull(rVisado.Item("FechaVisado")) Then registro(6) = rVisado.Item("FechaVisado") 'FECHA PRESENTACION PROYECTO
                        ' The end date stays empty for approval-date records, while the
                        ' certificate pass copies FechaFin instead.
                        registro(7) = "" 'FECHA FIN - Campo vacio en los ALTA de Proyecto
                        If Not IsDBNull(rVisado.Item("codvisado")) Then registro(8) = rVisado.Item("codvisado")
                        registro(9) = "" '  TIPO OBRA (VACIO distinto a 1)
                        registro(10) = "" ' TIPO PEC
                        ' NumAltas is handed over here and later shown in Label10; nothing else in
                        ' this method changes it.
                        volcarRegistroTabla(registro, vAvisos, vErrores, NumAltas)
                    End If
                End If
            Next

            cm = Nothing
            tabla = Nothing

            ' A fresh command and table are needed because the second query returns a different
            ' column set, and loading it into the old table would mix its rows with the first
            ' result.
            cm = New SqlCommand
            tabla = New DataTable()


            'ALTAS MEDICO CFINICIO DE OBRA
            sSql = "SELECT contratos.Provincia, contratos.Intercolegial, Contratos.TipoModificacion, " & _
                                                       "contratos.NContrato, COLEGIADOS.CColegiado, estadistica.TipoObra, " & _
                                                       "estadistica.TipoIntervencionProfesional, " & _
                                                       "contratos.fechaCertificado,contratos.fechafin, contratos.CodVisado, contratoscolegiados.SRC, " & _
                                                       "contratoscolegiados.PORCENTAGE, contratos.cgmusaat, contratos.CodExpediente  from CONTRATOS,CONTRATOSCOLEGIADOS,COLEGIADOS,ESTADISTICA where fechaCertificado>=" & _
                                                       fecha1 & " and fechaCertificado<=" & fecha2 & " AND CNCONTRATO=NCONTRATO AND CCCOLEGIADO=CCOLEGIADO AND CNCONTRATO=ENCONTRATO AND (TipoModificacion <> 6 OR TipoModificacion IS NULL) ORDER BY CodVisado"

            ' Uses the same connection choice and CGMUSAAT=1 filter as the first pass, but the
            ' month window applies to fechaCertificado.
            If conexion = "cnColegio" Then
                sSql = "SELECT contratos.Provincia, contratos.Intercolegial, Contratos.TipoModificacion, " & _
                                                        "contratos.NContrato, COLEGIADOS.CColegiado, estadistica.TipoObra, " & _
                                                        "estadistica.TipoIntervencionProfesional, " & _
                                                        "contratos.fechaCertificado,contratos.fechafin, contratos.CodVisado, contratoscolegiados.SRC, " & _
                                                        "contratoscolegiados.PORCENTAGE, contratos.cgmusaat, contratos.CodExpediente  from CONTRATOS,CONTRATOSCOLEGIADOS,COLEGIADOS,ESTADISTICA where fechaCertificado>=" & _
                                                        fecha1 & " and fechaCertificado<=" & fecha2 & " AND contratos.CGMUSAAT=1 AND CNCONTRATO=NCONTRATO AND CCCOLEGIADO=CCOLEGIADO AND CNCONTRATO=ENCONTRATO AND (TipoModificacion <> 6 OR TipoModificacion IS NULL) ORDER BY CodVisado"
                cm = New SqlCommand(sSql, cnColegio)
            Else
                cm = New SqlCommand(sSql, cn)
            End If

            tabla.Load(cm.ExecuteReader())


            For Each rVisado As DataRow In tabla.Rows

                ReDim registro(12)
                ' A separate tag marks records built from the certificate-date pass.
                registro(0) = "MUSAATCFO"
                bCorrecto = True

                If rVisado.Item("Porcentage") > 0 Then

                    ' Applies the same province rule as the approval pass, with the same warning
                    ' text for excluded rows.
                    Select Case UCase(G_ProvinciaColegio)

                        Case "BADAJOZ"
                            If Not IsDBNull(rVisado.Item("cgmusaat")) AndAlso CBool(rVisado.Item("cgmusaat")) Then
                                bCorrecto = False
                                ReDim Preserve vAvisos(UBound(vAvisos) + 1)
                                vAvisos(UBound(vAvisos)) = "AVISO: El contrato " & rVisado.Item("CodExpediente") & ", está marcado como NO comunicar."
                            End If
                        Case "ALBACETE" '09022018
                            If CBool(IIf(Not IsDBNull(rVisado.Item("cgmusaat")) AndAlso CBool(rVisado.Item("cgmusaat")), True, False)) Then
                            Else
                                bCorrecto = False
                                ReDim Preserve vAvisos(UBound(vAvisos) + 1)
                                vAvisos(UBound(vAvisos)) = "AVISO: El contrato " & rVisado.Item("CodExpediente") & ", está marcado como NO comunicar."
                            End If
                        Case Else
                    End Select
                    If CBool(IIf(Not IsDBNull(rVisado.Item("Intercolegial")) AndAlso CBool(rVisado.Item("Intercolegial")), True, False)) Then


                        ' Like the approval pass, this comparison ignores case, but it
                        ' excludes the contract without adding a warning.
                        If Not IsDBNull(rVisado.Item("Provincia")) AndAlso UCase(rVisado.Item("Provincia")) <> UCase(G_ProvinciaColegio) Then
                            bCorrecto = False
                        End If


                    End If


                    ' Accepted rows get option code 3 and SRC 0, whatever SRC value the row holds.
                    If bCorrecto Then
                        If Not IsDBNull(rVisado.Item("ncontrato")) Then registro(1) = rVisado.Item("ncontrato")
                        If Not IsDBNull(rVisado.Item("cColegiado")) Then registro(2) = rVisado.Item("cColegiado")
                        'registro (3) donde no se informa tiene que ir el 1 de opcion, solo en las altas y bajas de oficio va el 3
                        registro(3) = 3 'tipoopcion
                        'OJO que esta puede calcularse y meter el calculado y no el del estadistica 
                        'OJO que no es el campo TotalPEC se calcula en ("METROS CATASTRALES" de la estadistica) * 17.50 * PORCENTAJE del contratocolegiados.porcentaje / 100
                        registro(4) = 0 ' SRC
                        If Not IsDBNull(rVisado.Item("Porcentage")) Then registro(5) = rVisado.Item("Porcentage") ' PORCENTAJE
                        If Not IsDBNull(rVisado.Item("FechaCertificado")) Then registro(6) = rVisado.Item("FechaCertificado") 'FECHA inicio de obra 
                        ' FechaFin is copied when present. Slot 10 is left as Nothing here, while
                        ' the approval pass sets it to an empty string.
                        If Not IsDBNull(rVisado.Item("FechaFin")) Then registro(7) = rVisado.Item("FechaFin") 'FECHA FIN - optativo para el inicio de obra (CF)(OJO llevar la misma que la inferior)
                        If Not IsDBNull(rVisado.Item("codvisado")) Then registro(8) = rVisado.Item("codvisado")
                        registro(9) = "" '  TIPO OBRA (VACIO distinto a 1)
                        ' This pass counts through NumBajas, which is shown in Label12.
                        volcarRegistroTabla(registro, vAvisos, vErrores, NumBajas)

                    End If
                End If
            Next
            cm = Nothing
            tabla = Nothing

            ' The labels are updated only when both passes complete, because an exception jumps
            ' past them.
            Label10.Text = NumAltas
            Label12.Text = NumBajas



        Catch ex As Exception
            ' A failure in either query or loop stops processing at that point. Records already
            ' handed to volcarRegistroTabla are not withdrawn, and the exception message is logged
            ' through AlmacenarERROR.
            MsgBox("Incidencia encontrada no se pudo generar el disco. Consulte al administrador.")
            AlmacenarERROR("Incidencia-269-3", ex.Message, "Procesar disco fomento Inicio Obra", False)
        End Try

        ' Runs both on success and after a caught exception, and undoes the WaitCursor set above.
        Me.Cursor = Cursors.Default

    End Sub

#End Region
End Class

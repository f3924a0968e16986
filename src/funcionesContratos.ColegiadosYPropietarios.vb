' Answers three questions about one contract number by putting the number into SQL text, running
' it on the connection cn, loading the rows into a DataTable and reducing them to one value. One
' checks the colegiados' musaatplus values against two names; the other two join owner or
' colegiado names with " y ". Each catches any exception, logs it through AlmacenarERROR with its
' own incidence code, and returns whatever it had built by then.
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Partial Module funcionesContratos

    Public Function Pertenece_a_DORTENO(NCONTRATO As Long) As Boolean

        Pertenece_a_DORTENO = False
        Try

            ' The six branches cover the main colegiado (only when SOCIEDAD<>1) and columns
            ' ccolegiado1 to ccolegiado5; UNION drops repeated values, so each distinct musaatplus
            ' comes back once.
            Dim SQL As String = "SELECT musaatplus FROM CONTRATOSCOLEGIADOS,colegiados WHERE  SOCIEDAD<>1  AND cccolegiado=COLEGIADOS.ccolegiado and   CNCONTRATO=" & NCONTRATO &
                "UNION SELECT musaatplus FROM CONTRATOSCOLEGIADOS,colegiados WHERE ccolegiado1=COLEGIADOS.ccolegiado and CNCONTRATO=" & NCONTRATO &
                "UNION SELECT musaatplus FROM CONTRATOSCOLEGIADOS,colegiados WHERE ccolegiado2=COLEGIADOS.ccolegiado and CNCONTRATO=" & NCONTRATO &
                "UNION SELECT musaatplus FROM CONTRATOSCOLEGIADOS,colegiados WHERE ccolegiado3=COLEGIADOS.ccolegiado and CNCONTRATO=" & NCONTRATO &
                "UNION SELECT musaatplus FROM CONTRATOSCOLEGIADOS,colegiados WHERE ccolegiado4=COLEGIADOS.ccolegiado and CNCONTRATO=" & NCONTRATO &
                "UNION SELECT musaatplus FROM CONTRATOSCOLEGIADOS,colegiados WHERE ccolegiado5=COLEGIADOS.ccolegiado and CNCONTRATO=" & NCONTRATO
            Dim MICONSULTA As New SqlClient.SqlCommand(SQL, cn)

            Dim TABLACONSULTA As New DataTable
            TABLACONSULTA.TableName = "Tabla"


            TABLACONSULTA.Load(MICONSULTA.ExecuteReader())

            Dim REGISTRO As DataRow
            For Each REGISTRO In TABLACONSULTA.Rows
                ' Null values are skipped, and UCase makes the match case-insensitive, so
                ' "Dorteno" counts too.
                If Not IsDBNull(REGISTRO(0)) Then
                    If UCase(REGISTRO(0)) = "DORTENO" Or UCase(REGISTRO(0)) = "CATALANA OCCIDENTE" Then
                        Pertenece_a_DORTENO = True
                    End If
                End If
            Next


            TABLACONSULTA = Nothing
            MICONSULTA = Nothing
        Catch ex As Exception
            ' Any failure leaves the result False, because it was set before the Try.
            AlmacenarERROR("Incidencia-224", Err.Description, "Pertenece_a_CATALANA OCCIDENTE", False)
        End Try
    End Function
    Public Function F_PROPIETARIOS_CONTRATO(vncontrato As Long) As String
        Dim TABLACONSULTA As New DataTable
        Dim SQL As String = ""
        Dim MICONSULTA As SqlClient.SqlCommand
        Dim separador As String = ""
        Dim Resultado As String = ""
        Try
            ' There is no ORDER BY, so the names come in whatever order the server returns them.
            SQL = "SELECT P.* from  [CONTRATADOPOR],propietarios as P  WHERE cporpropietario=codpropietario and cporcontrato=" & vncontrato
            MICONSULTA = New SqlClient.SqlCommand(SQL, cn)
            TABLACONSULTA = New DataTable
            TABLACONSULTA.Load(MICONSULTA.ExecuteReader())
            TABLACONSULTA.TableName = "TABLALECTURA"
            Dim REGISTRO As DataRow

            For Each REGISTRO In TABLACONSULTA.Rows()
                ' The separator is empty for the first row and " y " after it, so owners Ana and
                ' Luis give "Ana y Luis"; no rows give "".
                Resultado = Resultado & separador & REGISTRO("Nombre")
                separador = " y "
            Next
        Catch ex As Exception
            AlmacenarERROR("Incidencia-243", Err.Description, "F_PROPIETARIOS_CONTRATO", False)
        End Try

        Return Resultado
    End Function
    Public Function F_COLEGIADOS_CONTRATO(vncontrato As Long, Optional ConCodigo As Boolean = True) As String
        Dim TABLACONSULTA As New DataTable
        Dim SQL As String = ""
        Dim MICONSULTA As SqlClient.SqlCommand
        Dim separador As String = ""
        Dim Resultado As String = ""
        Try
            SQL = "SELECT c.nombre, c.ccolegiadooficial from  [CONTRATOSCOLEGIADOS],Colegiados as C  WHERE ccolegiado=cccolegiado and CNcontrato=" & vncontrato
            MICONSULTA = New SqlClient.SqlCommand(SQL, cn)
            TABLACONSULTA = New DataTable
            TABLACONSULTA.Load(MICONSULTA.ExecuteReader())
            TABLACONSULTA.TableName = "TABLALECTURA"
            Dim REGISTRO As DataRow

            For Each REGISTRO In TABLACONSULTA.Rows()
                If ConCodigo Then
                    ' With ConCodigo the code is placed first and separador is reset, so the name
                    ' follows it with no gap: two rows give "(12)Ana Gil y (34)Luis Paz", and
                    ' without codes "Ana Gil y Luis Paz".
                    Resultado = Resultado & separador & "(" & REGISTRO("ccolegiadooficial") & ")"
                    separador = ""
                End If
                ' A null Nombre makes CStr throw, so the Catch returns only the names already
                ' joined.
                Resultado = Resultado & separador & Trim(SacarNombre(CStr(REGISTRO("Nombre")))) & " " & Trim(SacarApellidos(CStr(REGISTRO("Nombre"))))
                separador = " y "
            Next
        Catch ex As Exception
            AlmacenarERROR("Incidencia-400", Err.Description, "F_COLEGIADOS_CONTRATO", False)
        End Try

        Return Resultado
    End Function


End Module

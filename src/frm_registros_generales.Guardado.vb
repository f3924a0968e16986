Imports System.Data.SqlClient

Partial Public Class frm_registros_generales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tabla del registro de tipo_operacion y sus columnas, en el orden de la rejilla: número,
    ''' fecha, documento, origen/destino, concepto, expediente, colegiado, cliente, departamento.
    ''' </summary>
    Private Function CamposRegistro(ByRef Tabla As String) As String()
        ' tipo_operacion picks the table, returned through the ByRef Tabla, and a column set. Any
        ' value other than the four listed here falls to Case Else, so it gets the Salida
        ' Fundacion table unless it is exactly "Entrada Fundacion".
        Select Case tipo_operacion
            Case "Entrada", "Entrada Agencia"
                Tabla = IIf(tipo_operacion = "Entrada", "Registro_Entradas", "Registro_Entradas_Agencia")
                Return New String() {"RENumeroEntrada", "REFechaEntrada", "REDocumento", "REOrigen", "REConceptoAsunto", "RECodExpediente", "RECColegiadoOficial", "RECCliente", "REDepartamento"}
            Case "Salida", "Salida Agencia"
                Tabla = IIf(tipo_operacion = "Salida", "Registro_Salidas", "Registro_Salidas_Agencia")
                Return New String() {"RSNumeroSalida", "RSFechaSalida", "RSDocumento", "RSDestinatario", "RSConceptoAsunto", "RSCodExpediente", "RSCColegiadoOficial", "RSCCliente", "RSDepartamento"}
            Case Else
                Tabla = IIf(tipo_operacion = "Entrada Fundacion", "Registro_Entradas_Fundacion", "Registro_Salidas_Fundacion")
                Return New String() {"RNumero", "RFecha", "RDocumento", "ROrigenDestinatario", "RConceptoAsunto", "RCodExpediente", "RCColegiadoOficial", "RCCliente", "RDepartamento"}
        End Select
    End Function

    ''' <summary>
    ''' Los valores de la ficha en el orden de CamposRegistro, como parámetros @p0..@p8.
    ''' </summary>
    Private Sub ParametrosRegistro(ByVal cmd As SqlCommand)
        Dim Expediente As String = ""
        ' The expediente is built only when the second part has text. For example, parts "12" and
        ' "345" give "C-12/345"; rellenar splits this format back into the two boxes.
        If Trim(TB_NContrato2.Text) <> "" Then Expediente = "C-" & Trim(TB_NContrato1.Text) & "/" & Trim(TB_NContrato2.Text)
        Dim Fecha As Date
        ' The text is read day-first as in es-ES. Text that cannot be parsed is stored as the
        ' current date and time, with no message.
        If Not Date.TryParse(TB_Fecha.Text, System.Globalization.CultureInfo.GetCultureInfo("es-ES"), System.Globalization.DateTimeStyles.None, Fecha) Then Fecha = Now
        Dim Valores() As Object = {TB_Numero.Text, Fecha, cbo_datos.Text, txtDatos3.Text, txt_datos2.Text, Expediente, TB_Ccolegiadooficial.Text, TB_ccliente.Text, CB_Departamento.Text}
        cmd.Parameters.Clear()
        For i As Integer = 0 To Valores.Length - 1
            ' The date goes in as a Date value, not text. A blank client is stored as DBNull
            ' rather than as an empty string.
            If i = 1 Then
                cmd.Parameters.AddWithValue("@p1", Valores(1))
            ElseIf i = 7 And Trim(Valores(7)) = "" Then
                cmd.Parameters.AddWithValue("@p7", DBNull.Value)
            Else
                ' The names @p0..@p8 match the placeholder positions used by both the INSERT and
                ' the UPDATE.
                cmd.Parameters.AddWithValue("@p" & i, Trim(Valores(i)))
            End If
        Next
    End Sub

    Private Sub Guardar_nuevo()
        Dim Tabla As String = ""
        Dim Campos() As String = CamposRegistro(Tabla)
        Try
            Dim cmd As New SqlCommand
            cmd.Connection = cn
            ' Table and column names come from CamposRegistro. The values are bound as @p0..@p8 in
            ' column order.
            cmd.CommandText = "INSERT INTO " & Tabla & " (" & String.Join(",", Campos) & ") VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8)"
            ParametrosRegistro(cmd)
            cmd.ExecuteNonQuery()
            ' This runs only when the insert succeeds, because an exception jumps to the Catch.
            Cargar_Documento()
        Catch ex As Exception
            ' The error is logged and not rethrown, so the caller cannot tell that the save
            ' failed.
            funcionesGenerales.AlmacenarERROR("Incidencia-150", ex.Message, "Registro ES - Guardar_nuevo", True)
        End Try
    End Sub

    Private Sub actualizar_Registro()
        Dim Tabla As String = ""
        Dim Campos() As String = CamposRegistro(Tabla)
        Try
            Dim Asignaciones As String = ""
            ' The loop starts at 1 because column 0, the record number, is the key. For Entrada
            ' this gives "REFechaEntrada=@p1,...,REDepartamento=@p8".
            For i As Integer = 1 To Campos.Length - 1
                Asignaciones = Asignaciones & IIf(Asignaciones = "", "", ",") & Campos(i) & "=@p" & i
            Next
            Dim cmd As New SqlCommand
            cmd.Connection = cn
            ' If TB_Numero was changed, no row matches and the UPDATE affects nothing, without
            ' raising an error.
            cmd.CommandText = "UPDATE " & Tabla & " SET " & Asignaciones & " WHERE " & Campos(0) & "=@p0"
            ParametrosRegistro(cmd)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            funcionesGenerales.AlmacenarERROR("Incidencia-150", ex.Message, "Registro ES - actualizar_Registro", True)
        End Try
    End Sub

    ''' <summary>
    ''' Pasa a la ficha el registro elegido en la rejilla para modificarlo.
    ''' </summary>
    Private Sub rellenar()
        If G_Busqueda.CurrentRow Is Nothing Then Exit Sub
        Dim fila As DataGridViewRow = G_Busqueda.CurrentRow
        ' Convert.ToString turns DBNull into an empty string. Cells 9 and 10 hold the file and
        ' code columns, which are not saved by ParametrosRegistro.
        Dim Celda = Function(i As Integer) ("" & Convert.ToString(fila.Cells(i).Value)).Trim
        TB_Numero.Text = Celda(0)
        ' An unparseable date leaves the previous TB_Fecha text in place.
        If IsDate(Celda(1)) Then TB_Fecha.Text = Format(CDate(Celda(1)), "dd/MM/yyyy")
        cbo_datos.Text = Celda(2)
        txtDatos3.Text = Celda(3)
        txt_datos2.Text = Celda(4)
        ' Expediente "C-aaaa/nnnnn".
        Dim Expediente As String = Celda(5)
        If Expediente.StartsWith("C-") And Expediente.Contains("/") Then
            ' Mid is 1-based, so "C-12/345" gives "12" here and "345" below.
            TB_NContrato1.Text = Mid(Expediente, 3, Expediente.IndexOf("/") - 2)
            TB_NContrato2.Text = Mid(Expediente, Expediente.IndexOf("/") + 2)
        Else
            ' TB_NContrato1 keeps its old value. With part 2 empty, the expediente is saved empty.
            TB_NContrato2.Text = ""
        End If
        TB_Ccolegiadooficial.Text = Celda(6)
        ' A client of "0" is shown blank and saved back as DBNull.
        TB_ccliente.Text = IIf(Celda(7) = "0", "", Celda(7))
        CB_Departamento.Text = Celda(8)
        TB_Fichero.Text = Celda(9)
        lblcsv.Text = Celda(10)
        ' A stored file name locks the box and turns the button into an opener.
        If Celda(9) <> "" Then
            B_ExAbrir.Text = "Abrir"
            TB_Fichero.Enabled = False
        Else
            B_ExAbrir.Text = "Añadir..."
            TB_Fichero.Enabled = True
        End If
    End Sub

End Class

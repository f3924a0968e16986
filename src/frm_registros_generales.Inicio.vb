' Sets up a registry form for one of six record kinds (entries or exits, each plain, agency or
' foundation), chosen by the text passed to the constructor. Both constructors store that kind,
' build the controls and call cargar_datos. cargar_datos runs a series of queries through one
' reused command on the shared connection: first the distinct document types, then the distinct
' departments, then the current server year's record numbers. From the highest of those numbers it
' proposes the next one, zero-padded, in TB_Numero. The two-argument constructor then passes its
' WHERE text to busqueda_registro_externo, so the lists and the proposed number already exist when
' that runs.
Imports System.Data.SqlClient
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Text
Imports Newtonsoft.Json
Imports ClosedXML.Excel
Partial Public Class frm_registros_generales
    Inherits System.Windows.Forms.Form

    Private NuevoFichero_a_grabar As String = ""

    ''' <summary>
    ''' Single command reused for every query in cargar_datos; each use resets its Connection and
    ''' CommandText. tipo_operacion must match one of the six kinds exactly, since Equals is
    ''' case-sensitive, or the command keeps whatever text it last had.
    ''' </summary>
    Private Carga As New SqlCommand
    Private L_ModificarDocumento As Boolean = False
    Private L_SQL As String = ""
    Private FicheroModificado = False
    Public Bloqueo_Busqueda As Boolean = False

    ''' <summary>
    ''' The kind must be stored before cargar_datos runs, because every query and label there is
    ''' chosen from it.
    ''' </summary>
    Public Sub New(Tipo As String)

        tipo_operacion = Tipo

        InitializeComponent()
        cargar_datos()

    End Sub
    ''' <summary>
    ''' Same setup as the one-argument constructor, followed by the external search with the given
    ''' WHERE text once loading is done.
    ''' </summary>
    Public Sub New(Tipo As String, WHERE As String)

        tipo_operacion = Tipo
        InitializeComponent()
        cargar_datos()
        busqueda_registro_externo(WHERE)
    End Sub
    Private Sub cargar_datos()

        ' The start of the search range is the first day of the server's current month, built as
        ' day/month/year text.
        Desde.Value = "01/" & G_FechaServidor_S.Month & "/" & G_FechaServidor_S.Year

        If tipo_operacion.Equals("Entrada") Then
            Carga.Connection = cn
            Carga.CommandText = "SELECT DISTINCT(REDocumento) FROM Registro_Entradas WHERE REDocumento IS NOT NULL order by REDocumento"

        End If

        If tipo_operacion.Equals("Entrada Agencia") Then
            Carga.Connection = cn
            Carga.CommandText = "SELECT DISTINCT(REDocumento) FROM Registro_Entradas_Agencia WHERE REDocumento IS NOT NULL order by REDocumento"

        End If

        If tipo_operacion.Equals("Salida") Then
            Carga.Connection = cn
            Carga.CommandText = "SELECT DISTINCT(RSDocumento) FROM Registro_Salidas WHERE RSDocumento IS NOT NULL order by RSDocumento"

        End If

        If tipo_operacion.Equals("Salida Agencia") Then
            Carga.Connection = cn
            Carga.CommandText = "SELECT DISTINCT(RSDocumento) FROM Registro_Salidas_Agencia WHERE RSDocumento IS NOT NULL order by RSDocumento"

        End If

        If tipo_operacion.Equals("Entrada Fundacion") Then
            Carga.Connection = cn
            Carga.CommandText = "SELECT DISTINCT(RDocumento) FROM Registro_Entradas_Fundacion WHERE RDocumento IS NOT NULL order by RDocumento"

        End If

        If tipo_operacion.Equals("Salida Fundacion") Then
            Carga.Connection = cn
            Carga.CommandText = "SELECT DISTINCT(RDocumento) FROM Registro_Salidas_Fundacion WHERE RDocumento IS NOT NULL order by RDocumento"

        End If

        ' The shared reader is closed after each loop because the same connection is used again
        ' for the next ExecuteReader.
        reader = Carga.ExecuteReader()

        cbo_datos.Items.Clear()
        Documentacion.Items.Clear()

        CB_Departamento.Items.Clear()


        Documentacion.Items.Add("Todos")
        While reader.Read()
            If Not IsDBNull(reader.GetString(0)) Then
                cbo_datos.Items.Add(reader.GetString(0))
                Documentacion.Items.Add(reader.GetString(0))
            End If

        End While
        reader.Close()


        If tipo_operacion.Equals("Entrada") Then
            Carga.Connection = cn
            Carga.CommandText = "SELECT DISTINCT(REDepartamento) FROM Registro_Entradas WHERE REDepartamento IS NOT NULL"

        End If
        If tipo_operacion.Equals("Entrada Agencia") Then
            Carga.Connection = cn
            Carga.CommandText = "SELECT DISTINCT(REDepartamento) FROM Registro_Entradas_Agencia WHERE REDepartamento IS NOT NULL"

        End If

        If tipo_operacion.Equals("Salida") Then
            Carga.Connection = cn
            Carga.CommandText = "SELECT DISTINCT(RSDepartamento) FROM Registro_Salidas WHERE RSDepartamento IS NOT NULL"

        End If

        If tipo_operacion.Equals("Salida Agencia") Then
            Carga.Connection = cn
            Carga.CommandText = "SELECT DISTINCT(RSDepartamento) FROM Registro_Salidas_Agencia WHERE RSDepartamento IS NOT NULL"

        End If

        If tipo_operacion.Equals("Entrada Fundacion") Then
            Carga.Connection = cn
            Carga.CommandText = "SELECT DISTINCT(RDepartamento) FROM Registro_Entradas_Fundacion WHERE RDepartamento IS NOT NULL"

        End If
        If tipo_operacion.Equals("Salida Fundacion") Then
            Carga.Connection = cn
            Carga.CommandText = "SELECT DISTINCT(RDepartamento) FROM Registro_Salidas_Fundacion WHERE RDepartamento IS NOT NULL"

        End If

        reader = Carga.ExecuteReader()

        While reader.Read()
            If Not IsDBNull(reader.GetString(0)) Then
                CB_Departamento.Items.Add(reader.GetString(0))

            End If

        End While
        reader.Close()


        Documentacion.SelectedIndex = 0

        ' Each kind sets its labels, window title, number prefix (RE/ for entries, RS/ for exits,
        ' then the server year and a dash) and sql2, which lists that year's records with the
        ' highest number first.
        If tipo_operacion.Equals("Entrada") Then
            L_FTipo.Text = "Fecha Entrada"
            L_NTipo.Text = "Nº Entrada"

            Me.Text = "REGISTRO DE ENTRADAS"
            TB_Numero.Text = "RE/" & G_FechaServidor_S.Year & "-"
            Label8.Text = "Origen"
            sql2 = "SELECT * FROM Registro_Entradas WHERE RENumeroEntrada LIKE 'RE/" & G_FechaServidor_S.Year & "-%' order by RENumeroEntrada desc"
        End If

        If tipo_operacion.Equals("Entrada Agencia") Then
            L_FTipo.Text = "Fecha Entrada"
            L_NTipo.Text = "Nº Entrada"

            Me.Text = "REGISTRO DE ENTRADAS AGENCIA"
            TB_Numero.Text = "RE/" & G_FechaServidor_S.Year & "-"
            Label8.Text = "Origen"
            sql2 = "SELECT * FROM Registro_Entradas_Agencia WHERE RENumeroEntrada LIKE 'RE/" & G_FechaServidor_S.Year & "-%' order by RENumeroEntrada desc"
        End If


        If tipo_operacion.Equals("Salida") Then

            L_FTipo.Text = "Fecha Salida"
            L_NTipo.Text = "Nº Salida"

            Me.Text = "REGISTRO DE SALIDAS"
            TB_Numero.Text = "RS/" & G_FechaServidor_S.Year & "-"
            Label8.Text = "Destino"
            sql2 = "SELECT * FROM Registro_Salidas WHERE RSNumeroSalida LIKE 'RS/" & G_FechaServidor_S.Year & "-%' order by RSNumeroSalida desc"
        End If

        If tipo_operacion.Equals("Salida Agencia") Then

            L_FTipo.Text = "Fecha Salida"
            L_NTipo.Text = "Nº Salida"

            Me.Text = "REGISTRO DE SALIDAS AGENCIA"
            TB_Numero.Text = "RS/" & G_FechaServidor_S.Year & "-"
            Label8.Text = "Destino"
            sql2 = "SELECT * FROM Registro_Salidas_Agencia WHERE RSNumeroSalida LIKE 'RS/" & G_FechaServidor_S.Year & "-%' order by RSNumeroSalida desc"
        End If
        If tipo_operacion.Equals("Entrada Fundacion") Then

            L_FTipo.Text = "Fecha Entrada"
            L_NTipo.Text = "Nº Entrada"

            Me.Text = "REGISTRO DE ENTRADAS FUNDACION"
            TB_Numero.Text = "RE/" & G_FechaServidor_S.Year & "-"
            Label8.Text = "Origen"
            sql2 = "SELECT * FROM Registro_Entradas_Fundacion WHERE RNumero LIKE 'RE/" & G_FechaServidor_S.Year & "-%' order by RNumero desc"
        End If


        If tipo_operacion.Equals("Salida Fundacion") Then

            L_FTipo.Text = "Fecha Salida"
            L_NTipo.Text = "Nº Salida"

            Me.Text = "REGISTRO DE SALIDAS FUNDACION"
            TB_Numero.Text = "RS/" & G_FechaServidor_S.Year & "-"
            Label8.Text = "Destino"
            sql2 = "SELECT * FROM Registro_Salidas_Fundacion WHERE RNumero LIKE 'RS/" & G_FechaServidor_S.Year & "-%' order by RNumero desc"
        End If

        TB_NContrato1.Text = G_FechaServidor_S.Year.ToString
        TB_Fecha.Text = G_FechaServidor_S
        Nuevo = True

        ' Ultimo stays 1 when the year has no records yet, so the first number of a year ends in
        ' 00001.
        Dim Ultimo As Integer = 1


        Carga.Connection = cn
        Carga.CommandText = sql2

        reader = Carga.ExecuteReader()

        While reader.Read()
            ' Only the first row is read. With fixed-width, zero-padded numbers, descending text
            ' order puts the highest first. Column 0 of SELECT * is taken as the record number.
            ' Mid from position 9 skips the eight-character prefix (three for RE/ or RS/, four for
            ' the year, one for the dash). For a top number ending 00041 this gives 41, so Ultimo
            ' becomes 42.
            Ultimo = CInt(Mid(reader.GetString(0), 9)) + 1
            Exit While
        End While
        reader.Close()

        ' Pads Ultimo to five digits: 42 falls in the 10 to 99 branch and gets 000, giving the
        ' suffix 00042. Only values from 1 to 99999 match a branch.
        If Ultimo < 10 Then

            TB_Numero.Text = TB_Numero.Text & "0000" & Ultimo
        End If
        If Ultimo >= 10 And Ultimo < 100 Then

            TB_Numero.Text = TB_Numero.Text & "000" & Ultimo
        End If

        If Ultimo >= 100 And Ultimo < 1000 Then

            TB_Numero.Text = TB_Numero.Text & "00" & Ultimo
        End If

        If Ultimo >= 1000 And Ultimo < 10000 Then

            TB_Numero.Text = TB_Numero.Text & "0" & Ultimo
        End If

        If Ultimo >= 10000 And Ultimo < 100000 Then

            TB_Numero.Text = TB_Numero.Text & Ultimo
        End If


        ' Ultimo_Registro keeps the full proposed number, prefix included.
        Ultimo_Registro = TB_Numero.Text

    End Sub

End Class

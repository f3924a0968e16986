Imports System.Data.SqlClient
Imports Newtonsoft.Json

''' <summary>
''' Solicitud de libro electrónico (LIE incidencias / LOE órdenes): se elige el colegiado
''' solicitante del contrato, se envía la petición codproy_request a la dirección OPTIMIZA
''' de la tabla Variables y el código de proyecto recibido (o escrito a mano) vuelve al libro.
''' </summary>
Public Class frmOptimiza

    ''' <summary>
    ''' Chooses the book type. "LOE" means the orders book; any other value is treated as the
    ''' incidents book, both for the window title and for which caller form gets the result.
    ''' </summary>
    Public L_Compartamiento As String = "LIE"
    ''' <summary>
    ''' Contract number whose linked colegiados are loaded into the grid on Load, so it must be set
    ''' before the form is shown.
    ''' </summary>
    Public L_ncontrato As Long
    ''' <summary>
    ''' Caller forms. Only the one that matches L_Compartamiento is written to on accept, and a
    ''' Nothing reference just skips the hand-back.
    ''' </summary>
    Public formLibroOrdenes As C_LibroOrdenes
    Public formLibroIncidencias As C_LibroIncidencias
    ''' <summary>
    ''' Request object. RellenarSolicitante fills it, cmdSolicitar_Click sends it as the JSON body,
    ''' and cmdAceptar_Click passes it back to the caller. A caller may preset it; otherwise Load
    ''' creates an empty one.
    ''' </summary>
    Public objLIE As OptimizaLIE

    Private Sub frmOptimiza_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If L_Compartamiento = "LOE" Then
            Me.Text = "Solicitud Libro de Órdenes Electrónico"
        Else
            Me.Text = "Solicitud Libro de Incidencias Electrónico"
        End If
        If objLIE Is Nothing Then objLIE = New OptimizaLIE
        Try
            ' Joins colegiados with contratoscolegiados to list only the colegiados tied to
            ' L_ncontrato. RellenarSolicitante reads the columns nombre, dni and ccolegiadooficial
            ' back by name. The query uses the shared connection cn, which must already be open.
            Dim cmd As New SqlCommand("SELECT c.ccolegiadooficial, c.nombre, c.dni FROM colegiados AS c, contratoscolegiados AS cc WHERE cc.cccolegiado=c.ccolegiado AND cc.cncontrato=@ncontrato", cn)
            cmd.Parameters.AddWithValue("@ncontrato", L_ncontrato)
            Dim dt As New DataTable
            dt.Load(cmd.ExecuteReader())
            gridColegiados.DataSource = dt
        Catch ex As Exception
            ' A query failure is logged and the form still opens, with an empty grid.
            AlmacenarERROR("Incidencia-426", ex.Message, "frmOptimiza - Load", False)
        End Try
    End Sub

    ''' <summary>
    ''' Rellena en objLIE el colegio y el colegiado elegido; el nombre "APELLIDOS, NOMBRE" se
    ''' separa por la coma.
    ''' </summary>
    Private Function RellenarSolicitante() As Boolean
        ' With no row selected nothing is filled, and both Solicitar and Aceptar stop here.
        If gridColegiados.CurrentRow Is Nothing Then
            MsgBox("Seleccione el colegiado solicitante")
            Return False
        End If
        Dim nombre As String = "" & gridColegiados.CurrentRow.Cells("nombre").Value.ToString
        objLIE.colegio.cod_colegio = G_ProvinciaColegio_Prefijo
        objLIE.colegio.nombre = G_NombreColegio
        objLIE.colegiado.n_colegiado = "" & gridColegiados.CurrentRow.Cells("ccolegiadooficial").Value.ToString
        objLIE.colegiado.nif = "" & gridColegiados.CurrentRow.Cells("dni").Value.ToString
        ' Only the first comma splits the name. "APELLIDO1 APELLIDO2, NOMBRE" gives apellidos
        ' "APELLIDO1 APELLIDO2" and nombre "NOMBRE". A name with no comma goes whole into nombre,
        ' and apellidos is left empty.
        If nombre.Contains(",") Then
            objLIE.colegiado.apellidos = Trim(nombre.Substring(0, nombre.IndexOf(",")))
            objLIE.colegiado.nombre = Trim(nombre.Substring(nombre.IndexOf(",") + 1))
        Else
            objLIE.colegiado.apellidos = ""
            objLIE.colegiado.nombre = Trim(nombre)
        End If
        Return True
    End Function

    Private Sub cmdSolicitar_Click(sender As Object, e As EventArgs) Handles cmdSolicitar.Click
        If Not RellenarSolicitante() Then Exit Sub
        ' The service address comes from the Variables row named OPTIMIZA. An empty result and the
        ' text "NULL" both count as missing, and the user must then type the code by hand.
        Dim url As String = LanzarSQL_String("Select vvalors from Variables where vnombre='OPTIMIZA'", "cn")
        If url = "" Or url = "NULL" Then
            MsgBox("No hay dirección del servicio OPTIMIZA en Variables; escriba el código de proyecto recibido.")
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Try
            Using cliente As New System.Net.WebClient()
                cliente.Headers(System.Net.HttpRequestHeader.ContentType) = "application/json"
                cliente.Encoding = System.Text.Encoding.UTF8
                ' UploadString sends the serialized objLIE as a POST and waits synchronously for
                ' the response body.
                Dim respuesta As String = cliente.UploadString(url, JsonConvert.SerializeObject(objLIE))
                Dim objRespuesta As Optimiza_Respuesta = JsonConvert.DeserializeObject(Of Optimiza_Respuesta)(respuesta)
                ' The text box is overwritten only when the response carries a proyecto; otherwise
                ' whatever the user typed stays.
                If objRespuesta IsNot Nothing AndAlso objRespuesta.proyecto IsNot Nothing Then txtLIEproyecto.Text = objRespuesta.proyecto.cod_proyecto
            End Using
        Catch ex As Exception
            ' Network, HTTP and JSON errors are logged and leave the text box unchanged.
            AlmacenarERROR("Incidencia-426", ex.Message, "frmOptimiza - Solicitar", True)
        End Try
        ' Sits after the Try, so the wait cursor is reset whether or not the request failed.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        If Trim(txtLIEproyecto.Text) = "" Then
            MsgBox("Falta el código de proyecto")
            Exit Sub
        End If
        ' If the user typed the code without pressing Solicitar, the requester has not been filled
        ' yet, so it is filled here from the selected row.
        If objLIE.colegiado.n_colegiado = "" Or objLIE.colegiado.n_colegiado Is Nothing Then
            If Not RellenarSolicitante() Then Exit Sub
        End If
        If L_Compartamiento = "LOE" Then
            If formLibroOrdenes IsNot Nothing Then
                formLibroOrdenes.txtLOEproyecto.Text = Trim(txtLIEproyecto.Text)
                ' The orders book gets objLIE in its objLOE field, together with the trimmed
                ' project code.
                formLibroOrdenes.objLOE = objLIE
            End If
        Else
            If formLibroIncidencias IsNot Nothing Then
                formLibroIncidencias.txtLIEproyecto.Text = Trim(txtLIEproyecto.Text)
                formLibroIncidencias.objLIE = objLIE
            End If
        End If
        Me.Close()
    End Sub

    Private Sub cmdSalir_Click(sender As Object, e As EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub
End Class

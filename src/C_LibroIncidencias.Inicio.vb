' Sets up a Windows Forms dialog for an incident book by filling it from the open contract form
' and the database. On load, it first shows, hides or relabels controls according to the college
' province, then fills the fields, then loads the grid, then sets up the buttons and tooltips. It
' relies on shared state that must already be set: the connection cn, the year vAnio, the province
' values and L_ncontrato, and formcontratos with its fields and colleague grid. Errors while
' filling are logged, not rethrown, so the fields filled before the failure keep their values.
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Data.SqlClient
Imports ClosedXML.Excel
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports iTextSharp.text.html
Imports iTextSharp.text.xml
Imports System.Drawing

Partial Public Class C_LibroIncidencias
    Inherits System.Windows.Forms.Form

    Public WithEvents GridLibroIncidencias As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Activated fires each time the form regains focus, not only the first time, so the cursor
    ''' goes back to TxtTipoObra whenever the user returns to the dialog.
    ''' </summary>
    Private Sub C_LibroIncidencias_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.TxtTipoObra.Focus()
    End Sub

    Private Sub C_LibroIncidencias_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LblMensajes.Visible = False
        Me.txtBadajozFecha.Visible = False
        Me.txtBadajozFecha.Location = New Drawing.Point(8, 280)
        Me.txtBadajozRecurso.Visible = False
        Me.txtBadajozRecurso.Location = New Drawing.Point(8, 329)
        Me.lblBZ.Visible = False
        Me.txtBZpag1.Visible = False
        Me.txtBZpag2.Visible = False
        ' The page fields default to "0" even while hidden, so code that reads them always finds a
        ' number-like value.
        Me.txtBZpag1.Text = "0"
        Me.txtBZpag2.Text = "0"
        ' UCase makes the province match case-insensitive; provinces other than the listed ones
        ' keep the designer defaults.
        Select Case UCase(G_ProvinciaColegio)
            Case "BADAJOZ"
                Me.txtBadajozFecha.Visible = True
                Me.txtBadajozRecurso.Visible = True
                Me.lblcoordinador.Visible = False
                Me.lblproyectista.Visible = False
                Me.lblBZ.Visible = True
                Me.txtBZpag1.Visible = True
                Me.txtBZpag2.Visible = True
            Case "CORDOBA"
                Label22.Text = "CONSTRUCTOR/ES"
                Me.lblproyectista.Text = "AUTOR\ES DEL PROYECTO"
            Case "TENERIFE", "ALBACETE"
                Me.panelOptimiza.Visible = True
        End Select
        CargarFormulario()
        CargarGridLibroIncidencias()
        ' These two buttons start hidden and are shown again only for BADAJOZ in the second Select
        ' below.
        cmdLibroConEtiqueta.Visible = False
        cmdLibroSinEtiqueta.Visible = False
        Me.ToolTip1.SetToolTip(Me.cmdImprimir, "Imprimir Etiquetas")

        Me.ToolTip1.SetToolTip(Me.cmdLibroConEtiqueta, "Imprimir Nota Informativa Libro CON Etiqueta")
        Me.ToolTip1.SetToolTip(Me.cmdLibroSinEtiqueta, "Imprimir Nota Informativa Libro SIN Etiqueta")


        Select Case UCase(G_ProvinciaColegio)
            Case "BADAJOZ"
                cmdLibroConEtiqueta.Visible = True
                cmdLibroSinEtiqueta.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' Fills the header fields from formcontratos, except the book number, which comes from the
    ''' database.
    ''' </summary>
    Private Sub CargarFormulario()

        Try
            Dim ProjectyAutores As String
            Dim cadena As String
            Dim Separador As String
            Dim auxEmplazamiento As String
            Dim auxTecnico As String

            Dim cmd As SqlCommand
            Dim dt As DataTable
            Dim strSQL As String

            auxEmplazamiento = ""
            Separador = ""
            auxTecnico = ""
            '------------------------------------------------------------------------------------------------------ Num Libro
            dt = New DataTable
            ' The next book number is the year's highest number plus one; for example, if the
            ' highest is 41, the field shows 42. MAX over no rows gives one NULL row, so a year
            ' with no books leaves TxtNumLibro as it was.
            strSQL = "select max(linumero) as numlibro from LibroIncidencias where lifecha between @desde and @hasta"
            cmd = New SqlCommand(strSQL, cn)
            ' CInt on vAnio throws if the year is not numeric, which jumps to the Catch and skips
            ' every later field.
            cmd.Parameters.AddWithValue("@desde", New Date(CInt(vAnio), 1, 1))
            cmd.Parameters.AddWithValue("@hasta", New Date(CInt(vAnio), 12, 31))
            dt = New DataTable
            dt.Load(cmd.ExecuteReader)
            dt.TableName = "TABLALECTURA"
            For Each oDataRow As DataRow In dt.Rows
                If Not IsDBNull(oDataRow.Item("numlibro")) Then
                    ' The database value is added to 1 and the sum is converted implicitly to the
                    ' field's text.
                    Me.TxtNumLibro.Text = oDataRow.Item("numlibro") + 1
                End If
            Next
            dt = Nothing
            cmd = Nothing
            '------------------------------------------------------------------------------------------------------ Num Contrato
            Me.TxtContrato.Text = formcontratos.CodExpediente.Text
            '------------------------------------------------------------------------------------------------------ Num Visado
            Me.TxtVisado.Text = formcontratos.CodVisado.Text
            '------------------------------------------------------------------------------------------------------ Fecha
            Me.TxtFecha.Text = Format(Date.Today, "dd/MM/yyyy")

            '------------------------------------------------------------------------------------------------------ Emplazamiento
            auxEmplazamiento = formcontratos.CnewVia.Text & " " _
                               & formcontratos.CnewDireccion.Text & " " _
                               & formcontratos.CnewNumero.Text & " " _
                               & formcontratos.CnewPortal.Text & " " _
                               & formcontratos.CnewEscalera.Text & " " _
                               & formcontratos.CnewPiso.Text & " " _
                               & formcontratos.CnewPuerta.Text & " " _
                               & formcontratos.CodPos.Text _
                               & " (" _
                               & formcontratos.Municipio.Text & ") " _
                               & formcontratos.Provincia.Text
            ' The address parts are joined with single spaces, so empty parts leave runs of
            ' spaces. The municipality is wrapped in parentheses between the postal code and the
            ' province.
            Me.TxtEmplazamiento.Text = auxEmplazamiento
            '------------------------------------------------------------------------------------------------------ Proiedario
            Me.TxtNombrePro.Text = F_PROPIETARIOS_CONTRATO(L_ncontrato)
            '------------------------------------------------------------------------------------------------------  Tipo de Obra
            Me.TxtTipoObra.Text = formcontratos.ClaseTrabajo.Text
            '------------------------------------------------------------------------------------------------------ Director Obra
            Me.TxtDirectorObra.Text = formcontratos.AutorArquitecto.Text
            '------------------------------------------------------------------------------------------------------ Director Ejecucion  -  Promotor
            Separador = ""
            ' cadena starts as Nothing, which concatenates as empty. The third column of each
            ' colleague row is joined with " y ", so "A", "B" and "C" become "A y B y C". With no
            ' rows, the fields below get empty text.
            If formcontratos.GridColegiados.Rows.Count > 0 Then
                For fila As Integer = 1 To formcontratos.GridColegiados.Rows.Count
                    cadena = cadena & Separador & Trim(formcontratos.GridColegiados.Rows(fila - 1).Cells(2).Value)
                    Separador = " y "
                Next
            End If
            ' The same joined list fills both the execution director and the coordinator fields.
            Me.TxtDirectorEjecucion.Text = cadena
            'Promotor
            Me.TxtCoordinador.Text = cadena
            'ProyectistaAutor
            Me.TxtProyectista.Text = Me.formcontratos.AutorArquitecto.Text
            '------------------------------------------------------------------------------------------------------ Aparejador
            If formcontratos.L_TipoIntervencion = "04" Or formcontratos.L_TipoIntervencion = "05" Then
                ' TxtAutor is filled only for intervention types "04" and "05"; for any other type
                ' it keeps its previous text.
                Me.TxtAutor.Text = cadena
            End If
            ' The prefix overrides run after every field is filled, so they blank values set
            ' above. Moving this block earlier would let those values survive.
            Select Case G_ProvinciaColegio_Prefijo
                Case "AL"
                    Me.TxtDirectorEjecucion.Text = ""
                    TxtDirectorObra.Text = ""
                Case "TE"
                    Me.TxtDirectorEjecucion.Text = ""

                Case "BZ"
                    Me.TxtProyectista.Text = ""
                    Me.TxtDirectorObra.Text = ""
            End Select
        Catch ex As Exception
            ' The error is logged under this form's name and the method then returns normally.
            AlmacenarERROR("Incidencia-XX", ex.Message, "C_LibroIncidencias", False)
        End Try
    End Sub

End Class

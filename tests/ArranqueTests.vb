''' <summary>The start: variables from the database and fPrincipal with its background menu.</summary>
<Collection("Programa")>
Public Class ArranqueTests
    ''' <summary>
    ''' Shared program of the "Programa" collection, passed in by xUnit, so every test class in that
    ''' collection drives the same running program and database.
    ''' </summary>
    Private ReadOnly p As Programa

    Public Sub New(programa As Programa)
        p = programa
        ' xUnit builds a new instance of the class for each test, so Preparar runs before every
        ' test here.
        p.Preparar()
    End Sub

    Private Function Variable(nombre As String, columna As String) As Object
        Return p.Valor("SELECT " & columna & " FROM Variables WHERE vnombre=@p0", nombre)
    End Function

    <Fact>
    Public Sub El_arranque_llena_las_variables_desde_la_base_de_datos()
        ' Uses the server's clock with the time of day dropped, because the program's date
        ' variable holds the server date.
        Dim hoy = CDate(p.Valor("SELECT GETDATE()")).Date
        Assert.Equal(CStr(Variable("NombreColegio", "vvalors")), Global.syveZo.variables.G_NombreColegio)
        Assert.Equal(CStr(Variable("ProvinciaColegio", "vvalors")), Global.syveZo.variables.G_ProvinciaColegio)
        Assert.Equal(CDbl(Variable("IVA", "vvalord")), Global.syveZo.variables.G_IVA)
        Assert.Equal(hoy, Global.syveZo.variables.G_FechaServidor_S)
        Assert.Equal("Administrador", Global.syveZo.variables.G_Usuario_Nombre)
        Assert.True(Global.syveZo.variables.G_Nivel_Administrador)
        ' Folders hang from the program's folder, where the templates are.
        Assert.True(IO.File.Exists(Global.syveZo.variables.G_PathReportsNET & "certificados.docx"), Global.syveZo.variables.G_PathReportsNET)
        ' Both database connections must be left open once start-up has finished.
        Assert.Equal(ConnectionState.Open, Global.syveZo.variables.cnColegio.State)
        Assert.Equal(ConnectionState.Open, Global.syveZo.variables.cnExtranet.State)
    End Sub

    <Fact>
    Public Sub FPrincipal_abre_con_el_fondo_y_las_actualizaciones_recientes()
        Dim texto = p.Ui(Function()
                             Assert.Same(Global.syveZo.variables.FORM_PRINCIPAL, p.Principal)
                             ' Single fails unless there is exactly one background window among
                             ' the MDI children.
                             Dim fondo = p.Principal.MdiChildren.OfType(Of Global.syveZo.fprincipal_fondo)().Single()
                             Assert.True(fondo.Visible)
                             Return fondo.lblActualizaciones.Text
                         End Function)
        Dim recientes = p.Tabla("SELECT TOP 6 descripcion, fecha FROM actualizaciones ORDER BY fecha DESC")
        Dim hoy = CDate(p.Valor("SELECT GETDATE()")).Date
        For Each fila As DataRow In recientes.Rows
            Dim linea = "- " & CStr(fila("descripcion"))
            ' Age is counted in whole server days: a row 29 days old must be listed, while one 30
            ' or more days old must not.
            If (hoy - CDate(fila("fecha")).Date).TotalDays < 30 Then Assert.Contains(linea, texto) Else Assert.DoesNotContain(linea, texto)
        Next
        Assert.StartsWith(Global.syveZo.variables.G_ultima_actualizacion, texto)
    End Sub

    ' Ventanas > Activar Menú opens the background menu anew: only updates under 30 days old are listed.
    <Fact>
    Public Sub El_fondo_lista_solo_las_actualizaciones_de_menos_de_30_dias()
        Dim hoy = CDate(p.Valor("SELECT GETDATE()")).Date
        p.Valor("INSERT INTO actualizaciones (fecha, descripcion) VALUES (@p0, @p1)", hoy.AddDays(-2), "Prueba reciente de arranque")
        ' These two rows sit on either side of the 30-day limit, and they stay in the table after
        ' the test.
        p.Valor("INSERT INTO actualizaciones (fecha, descripcion) VALUES (@p0, @p1)", hoy.AddDays(-45), "Prueba antigua de arranque")
        Dim texto = p.Ui(Function()
                             ' ToList copies the children first, because closing each form changes
                             ' MdiChildren during the loop.
                             For Each f In p.Principal.MdiChildren.OfType(Of Global.syveZo.fprincipal_fondo)().ToList()
                                 f.Close()
                             Next
                             ' The menu item belongs to fPrincipal, so the main form is cast to
                             ' reach it, and the click must leave exactly one new background
                             ' window.
                             DirectCast(p.Principal, Global.syveZo.fPrincipal).ActivarMenúToolStripMenuItem.PerformClick()
                             Return p.Principal.MdiChildren.OfType(Of Global.syveZo.fprincipal_fondo)().Single().lblActualizaciones.Text
                         End Function)
        Assert.Contains("- Prueba reciente de arranque", texto)
        Assert.DoesNotContain("Prueba antigua de arranque", texto)
    End Sub
End Class

Imports System.Data.SqlClient
Imports System.Deployment.Application
Imports System.Xml.XPath
Imports ClosedXML.Excel
Imports Newtonsoft.Json
Imports System.Web

Partial Public Class fbusquedafactura_v2
    Inherits System.Windows.Forms.Form

    '********************************************************************
    '*EVENTOS                                                           *
    '********************************************************************

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles cmdSalir.Click
        ' Closing raises FormClosed, which clears the shared reference to this form.
        Me.Close()
    End Sub
    Private Sub fbusquedafactura_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the reference kept in variables, so code reaching this form through it finds
        ' Nothing once the form is closed.
        variables.Public_form_fBusquedasFacturas_V2 = Nothing
    End Sub

    Private Sub fbusquedafactura_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim myconsultaSQL As SqlDataAdapter
        Dim myNombreCampoRetocado As String

        'COMBO0
        myNombreCampoRetocado = "Select NombreCampoRetocado from Aux_Busqueda_Facturas ORDER BY NombreCampoRetocado"
        ' All three field combos get the same list of display names. Each default is the row whose
        ' ORDEN is 0, 1 or 2 respectively.
        RellenarCombo(myNombreCampoRetocado, cbo_busqueda1, "cn")
        'Como predertminado
        cbo_busqueda1.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Facturas WHERE ORDEN=0", "cn")
        'COMBO1
        RellenarCombo(myNombreCampoRetocado, cbo_busqueda2, "cn")
        'Como predertminado
        cbo_busqueda2.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Facturas WHERE ORDEN=1", "cn")
        'COMBO2
        RellenarCombo(myNombreCampoRetocado, cbo_busqueda3, "cn")
        'Como predertminado
        cbo_busqueda3.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Facturas WHERE ORDEN=2", "cn")

        ' The default fiscal year comes from the server date, not the local clock.
        Me.F_Ejercicio = Year(G_FechaServidor_S)

        Dim SQL As String = "Select EMPRESA from _adm_facturaciontablas GROUP BY EMPRESA ORDER BY EMPRESA desc"
        RellenarCombo(SQL, cmbEmpresa, "cn")
        ' With no company preset, COAAT is used so the series query below has a company to filter
        ' on.
        If Me.F_Empresa <> "" Then
            ' If this text matches a list item, the selection change runs
            ' cmbEmpresa_SelectedIndexChanged, which also refills cbo_busqueda0.
            Me.cmbEmpresa.Text = Me.F_Empresa
        Else
            Me.F_Empresa = "COAAT"
            Me.cmbEmpresa.Text = Me.F_Empresa
        End If

        SQL = "Select ejercicio from _adm_facturaciontablas GROUP BY ejercicio ORDER BY ejercicio desc"
        RellenarCombo(SQL, cmbEjercicio, "cn")
        ' tablas del ejercicio y centro de la provincia
        Me.cmbEjercicio.Text = F_Ejercicio 'Como predertminado
        ' Single quotes in the company name are doubled to keep it inside the SQL literal. The
        ' year is concatenated as a bare number.
        SQL = "Select tablafacturasmostrar from _adm_facturaciontablas where  empresa='" & Replace(Me.F_Empresa, "'", "''") & "' and  ejercicio=" & F_Ejercicio & " ORDER BY tablafacturasmostrar asc"
        RellenarCombo(SQL, cbo_busqueda0, "cn")
        ' Todas is appended after the loaded series, matching the two change handlers.
        cbo_busqueda0.Items.Add("Todas")
        If variables.G_ProvinciaColegio_Prefijo = "TE" Then
            cbo_busqueda0.Items.Add("Sólo Cuotas")
        End If

        ' _temp_Generica is emptied before TablaTemporal is filled.
        LanzarSQL("DELETE FROM _temp_Generica", "cn")

        myconsultaSQL = New SqlDataAdapter(myDatasetGENERICO_SQL, cn)

        ' TablaTemporal supplies the columns that LLenarDataSet adds rows to and that the grid
        ' binds to.
        myconsultaSQL.Fill(myDatasetGENERICO, "TablaTemporal")

    End Sub
    Private Sub PulsarTecla_TextBox(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda2.KeyPress, txt_busqueda1.KeyPress, txt_busqueda3.KeyPress
        ' Enter in any of the three search boxes runs the same search as the button. Marking it
        ' handled stops the key from reaching the box.
        If e.KeyChar = ChrW(Keys.Enter) Then
            BuscarRegistros()
            e.Handled = True
        End If
    End Sub
    '********************************************************************
    '*FUNCIONES                                                         *
    '********************************************************************
    Private Function WhereComboBusqueda_fbusquedaFactura(ByVal NombreCampo As String, ByVal ValorBuscado As String) As String
        ' An empty search value returns an empty string, so that field adds no condition.
        Dim myWhere As String = ""
        Dim myTablaReal As String
        Dim myTabla As DataTable
        Dim mycmd2 As SqlCommand
        Dim MySQL As String
        Dim Tipo_Campo As String
        Dim CampoRetocado As String
        Dim row As DataRow

        If ValorBuscado <> "" Then
            Try
                ' The display name is passed as a parameter. Each matching row appends
                ' WhereComboBusqueda's fragment, so a name mapped to several rows adds several
                ' fragments.
                MySQL = "Select * from Aux_busqueda_Facturas where  NombreCampoRetocado=@NombreCampo"
                mycmd2 = New SqlCommand(MySQL, cn)
                ' A null field name is sent as an empty string.
                mycmd2.Parameters.AddWithValue("@NombreCampo", If(NombreCampo, ""))
                myTabla = New DataTable
                myTabla.TableName = "Tabla"
                myTabla.Load(mycmd2.ExecuteReader())
                For Each row In myTabla.Rows
                    myTablaReal = Trim(row("NombreCampoReal"))
                    Tipo_Campo = Trim(row("tipocampo"))
                    CampoRetocado = Trim(row("NombreCampoRetocado"))
                    myWhere = myWhere & WhereComboBusqueda(myTablaReal, CampoRetocado, Tipo_Campo, ValorBuscado)
                Next
                mycmd2 = Nothing
                myTabla = Nothing
            Catch ex As Exception
                AlmacenarERROR("Incidencia-33", ex.Message, "WhereComboBusqueda_fbusquedaFactura", False)
                ' On failure the fragment becomes always false, so the search returns nothing
                ' instead of unfiltered results.
                myWhere = " AND 1=0 "
                ' The shared connection is closed, disposed and reopened so later commands on cn
                ' start from an open connection.
                cn.Close()
                cn.Dispose()
                cn = New SqlConnection(netccsyveZo)
                cn.Open()
                AlmacenarERROR("Incidencia-33", "CERRAMOS Y ABRIMOS CONEXIÓN PARA CONTINUAR", "WhereComboBusqueda_fbusquedaFactura", False)
            End Try
        End If

        Return myWhere

    End Function

    ''' <summary>
    ''' The three fragments are joined with no separator. Each one must carry its own leading
    ''' connector, as the " AND 1=0 " fallback does.
    ''' </summary>
    Private Function clausula_Where() As String
        Dim myCadenaWhere1 As String = ""
        Dim myCadenaWhere2 As String = ""
        Dim myCadenaWhere3 As String = ""

        clausula_Where = ""


        ' An empty box is skipped. With all three empty, the result is an empty string.
        If txt_busqueda1.Text <> "" Then
            myCadenaWhere1 = WhereComboBusqueda_fbusquedaFactura(cbo_busqueda1.Text, txt_busqueda1.Text)
        End If

        If txt_busqueda2.Text <> "" Then
            myCadenaWhere2 = WhereComboBusqueda_fbusquedaFactura(cbo_busqueda2.Text, txt_busqueda2.Text)
        End If

        If txt_busqueda3.Text <> "" Then
            myCadenaWhere3 = WhereComboBusqueda_fbusquedaFactura(cbo_busqueda3.Text, txt_busqueda3.Text)
        End If

        clausula_Where = myCadenaWhere1 & myCadenaWhere2 & myCadenaWhere3

    End Function

    Private Sub cmd_buscar_Click(sender As System.Object, e As System.EventArgs) Handles cmd_buscar.Click
        ' Shares the search path with Enter in the text boxes.
        BuscarRegistros()
    End Sub
End Class

''' <summary>Contracts (expedientes): search, create, edit, save, registry corrections, visa, prints, books.</summary>
<Collection("Programa")>
Public Class ContratosTests
    Private ReadOnly p As Programa

    Public Sub New(programa As Programa)
        p = programa
    End Sub

    ' A click on a control that is not a button (a label used as one).
    Private Shared Sub Clic(c As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    ' fondo "contratos" opens (or brings back) the contracts' search.
    Private Function Busqueda() As Global.syveZo.fbusquedacon
        Return p.Ui(Function()
                        p.Principal.MdiChildren.OfType(Of Global.syveZo.fprincipal_fondo)().First().cmdContratos.PerformClick()
                        Dim b = Global.syveZo.variables.Public_form_fBusquedasContratos
                        b.txt_busqueda0.Text = "" : b.txt_busqueda1.Text = "" : b.txt_busqueda2.Text = ""
                        b.txt_busqueda3.Text = "" : b.txt_busqueda4.Text = "" : b.txt_busqueda5.Text = ""
                        Return b
                    End Function)
    End Function

    ' Searches by expediente and double-clicks the first row: the contract's file.
    Private Function Abrir(expediente As String) As Global.syveZo.fCONTRATOS
        Dim b = Busqueda()
        Return p.Abiertos(Of Global.syveZo.fCONTRATOS)(Sub()
                                                            b.cbo_busqueda0.Text = "Expediente"
                                                            b.txt_busqueda0.Text = expediente
                                                            Clic(b.cmd_buscar)
                                                            Programa.DobleClic(b.fxg_busqueda, 0)
                                                        End Sub).Single()
    End Function

    ' "nuevo" on the search: a blank contract saved at once with the next file code.
    Private Function Nuevo() As Global.syveZo.fCONTRATOS
        Dim b = Busqueda()
        Return p.Abiertos(Of Global.syveZo.fCONTRATOS)(Sub() Clic(b.cmdNuevo)).Single()
    End Function

    Private Function Contrato(f As Global.syveZo.fCONTRATOS) As DataRow
        Dim cod = p.Ui(Function() f.CodExpediente.Text)
        Return p.Tabla("SELECT * FROM contratos WHERE codexpediente=@p0", cod).Rows.Cast(Of DataRow)().Single()
    End Function

    <Fact>
    Public Sub J26_Nuevo_contrato_se_guarda_con_su_expediente_estadistica_y_entrada()
        Dim f = Nuevo()
        Dim fila = Contrato(f)
        p.Ui(Sub()
                 Assert.Equal("Guardado Correctamente", f.lblmensajes.Text)
                 Assert.Equal(CDate(Global.syveZo.variables.G_FechaServidor_S).Date, CDate(f.FechaContrato.Text).Date)
                 f.Close()
             End Sub)
        Dim n = CLng(fila("ncontrato"))
        Assert.Equal(1L, CLng(p.Valor("SELECT COUNT(*) FROM estadistica WHERE encontrato=@p0", n)))
        Assert.Equal("ENTRADA PAPEL", CStr(p.Valor("SELECT denominacion FROM contrato_movimientos WHERE cncontrato=@p0 AND denominacion='ENTRADA PAPEL'", n)))
    End Sub

    <Fact>
    Public Sub J27_Editar_anadir_colegiado_y_propietario_y_guardar()
        Dim f = Nuevo()
        ' "+" member: the members' search, a double-click on the member, 100 %.
        p.Responder(Sub(b As Form)
                        Dim s = DirectCast(b, Global.syveZo.fbusquedacol)
                        s.BuscarSoloColegiados.Checked = True
                        s.cbo_busqueda0.Text = "Nombre"
                        s.txt_busqueda0.Text = "PRUEBA UNO"
                        s.Button1.PerformClick()
                        Programa.DobleClic(s.datagrid_busqueda, 0)
                    End Sub)
        p.Responder(DialogResult.OK)
        p.Ui(Sub() f.cmdAnadirColegiado.PerformClick())
        ' "+" owner: the owners' search and a double-click.
        p.Responder(Sub(b As Form)
                        Dim s = DirectCast(b, Global.syveZo.fbusquedapro)
                        s.cbo_busqueda0.Text = "Nombre"
                        s.txt_busqueda0.Text = "PROMOTOR"
                        s.Button1.PerformClick()
                        Programa.DobleClic(s.datagrid_busqueda, 0)
                    End Sub)
        p.Ui(Sub() f.cmdAnadirPropietario.PerformClick())
        p.Ui(Sub()
                 f.ClaseTrabajo.Text = "DIRECCION DE OBRA"
                 f.CnewDireccion.Text = "MAYOR"
                 f.CnewNumero.Text = "5"
                 f.CodPos.Text = "28001"
                 f.PRESUPUESTO.Text = "120000"
                 Assert.True(f.cmdGuardar.Enabled)
                 f.cmdGuardar.PerformClick()
             End Sub)
        Dim fila = Contrato(f)
        p.Ui(Sub() Assert.Equal("Guardado Correctamente", f.lblmensajes.Text))
        Assert.Equal("DIRECCION DE OBRA", CStr(fila("clasetrabajo")))
        Assert.Equal(" MAYOR Nº 5", CStr(fila("emplazamiento")))
        Assert.Equal(120000.0, CDbl(fila("presupuesto")))
        Dim n = CLng(fila("ncontrato"))
        Assert.Equal(1L, CLng(p.Valor("SELECT COUNT(*) FROM contratoscolegiados WHERE cncontrato=@p0 AND cccolegiado=1 AND porcentage=100", n)))
        Assert.Equal(1L, CLng(p.Valor("SELECT COUNT(*) FROM contratadopor WHERE cporcontrato=@p0", n)))
        p.Ui(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub J25_Buscar_contratos_y_abrir_el_expediente()
        Dim f = Abrir("2026/0001")
        p.Ui(Sub()
                 Assert.Equal("2026/0001", f.CodExpediente.Text)
                 f.Close()
             End Sub)
    End Sub
End Class

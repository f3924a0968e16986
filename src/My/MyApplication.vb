Namespace My

    ''' <summary>
    ''' Arranque del programa (MyType WindowsForms): carga las variables, abre fPrincipal como
    ''' ventana MDI principal y muestra dentro el menú de fondo fprincipal_fondo.
    ''' </summary>
    Partial Friend Class MyApplication

        ''' <summary>
        ''' Held WithEvents only so Principal_Load can handle the main form's Load event.
        ''' </summary>
        Private WithEvents Principal As fPrincipal

        ''' <summary>
        ''' IsSingleInstance False lets several copies of the program run at once, and
        ''' AfterMainFormCloses ends the application when fPrincipal closes.
        ''' </summary>
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        ''' <summary>
        ''' CargarVariables runs before any form exists; if it throws, the message is shown and End
        ''' stops the process at once, so no main form is ever created.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Try
                CargarVariables()
            Catch ex As Exception
                MsgBox("No se pudo iniciar el programa: " & ex.Message, MsgBoxStyle.Critical, "syveZo")
                End
            End Try
            Principal = Global.syveZo.fPrincipal
            ' FORM_PRINCIPAL is set here, before the form is shown and its Load event fires,
            ' because Principal_Load uses it as the MdiParent.
            FORM_PRINCIPAL = Principal
            Me.MainForm = Principal
        End Sub

        ' fPrincipal no tiene Load propio: el arranque pone dentro el menú de fondo.
        Private Sub Principal_Load(sender As Object, e As EventArgs) Handles Principal.Load
            ' A new fprincipal_fondo is created each time fPrincipal raises Load.
            Dim fondo As New fprincipal_fondo
            fondo.MdiParent = FORM_PRINCIPAL
            fondo.Show()
        End Sub

        ''' <summary>
        ''' Abre las conexiones de My.Settings y rellena el módulo variables: la fecha del servidor,
        ''' los valores de la tabla Variables (vnombre = nombre sin "G_"; texto en vvalors, importes
        ''' en vvalord, enteros y marcas en vvalori; las rutas relativas cuelgan de la carpeta del
        ''' programa) y el usuario de la tabla Usuarios.
        ''' </summary>
        Public Shared Sub CargarVariables()
            ' The culture is set first so that the "MMMM" format below gives Spanish month names.
            My.Application.ChangeCulture("es-ES")
            My.Application.ChangeUICulture("es-ES")
            Carga_Version()
            G_NombreAplicacion = My.Application.Info.AssemblyName

            netccsyveZo = My.Settings.netccsyveZo
            netBDDanterior = My.Settings.netBDDanterior
            ' The three connections are opened here and stay open; an exception from any of them
            ' reaches the Catch in OnCreateMainForm and stops start-up.
            cn = New System.Data.SqlClient.SqlConnection(netccsyveZo)
            cn.Open()
            cnColegio = New System.Data.SqlClient.SqlConnection(My.Settings.netColegio)
            cnColegio.Open()
            cnExtranet = New System.Data.SqlClient.SqlConnection(My.Settings.netExtranet)
            cnExtranet.Open()

            ' The date comes from the SQL Server clock, not the local one, and .Date drops the
            ' time part.
            G_FechaServidor_S = CDate(New System.Data.SqlClient.SqlCommand("SELECT GETDATE()", cn).ExecuteScalar()).Date
            ' "\d" escapes the d, so the long form reads as the day number, then "de", the month
            ' name, "de" and the four-digit year.
            G_FechaServidor_S_larga = Format(G_FechaServidor_S, "d \de MMMM \de yyyy")

            Dim tabla As New DataTable
            tabla.Load(New System.Data.SqlClient.SqlCommand("SELECT vnombre, vvalori, vvalors, vvalord FROM Variables", cn).ExecuteReader())
            ' The lookup ignores case, and when two rows share a vnombre the later row replaces
            ' the earlier one.
            Dim filas As New Dictionary(Of String, DataRow)(StringComparer.OrdinalIgnoreCase)
            For Each fila As DataRow In tabla.Rows
                filas(CStr(fila("vnombre"))) = fila
            Next
            Dim Valor = Function(nombre As String, columna As String) As Object
                            If filas.ContainsKey(nombre) AndAlso Not IsDBNull(filas(nombre)(columna)) Then Return filas(nombre)(columna)
                            Return Nothing
                        End Function
            Dim S = Function(nombre As String) CStr(If(Valor(nombre, "vvalors"), ""))
            Dim D = Function(nombre As String) CDbl(If(Valor(nombre, "vvalord"), 0))
            Dim I = Function(nombre As String) CInt(If(Valor(nombre, "vvalori"), 0))
            ' Path.Combine returns the stored value unchanged when it is already rooted; a
            ' relative value such as "Informes\temp" ends up under the program's startup folder,
            ' and an empty value gives the startup folder itself.
            Dim Ruta = Function(nombre As String) System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, S(nombre))
            ' Las carpetas que llegan a GDI+ nativo (Image.FromFile, Bitmap.Save: no traduce las "\" fuera de Windows) o a
            ' explorer.exe (Mono quita cada "\" de los argumentos de Process.Start) van con el separador de esta máquina.
            Dim RutaLocal = Function(nombre As String) Ruta(nombre).Replace("\"c, System.IO.Path.DirectorySeparatorChar)

            ' Colegio y sus otras dos entidades (agencia y fundación)
            G_NombreColegio = S("NombreColegio") : G_NombreColegio2 = S("NombreColegio2") : G_NombreColegio3 = S("NombreColegio3")
            G_CIFColegio = S("CIFColegio") : G_CIFColegio2 = S("CIFColegio2") : G_CIFColegio3 = S("CIFColegio3")
            G_DireccionColegio = S("DireccionColegio") : G_DireccionColegio2 = S("DireccionColegio2") : G_DireccionColegio3 = S("DireccionColegio3")
            G_CPColegio = S("CPColegio") : G_CPColegio2 = S("CPColegio2") : G_CPColegio3 = S("CPColegio3")
            G_PoblacionColegio = S("PoblacionColegio") : G_PoblacionColegio2 = S("PoblacionColegio2") : G_PoblacionColegio3 = S("PoblacionColegio3")
            G_ProvinciaColegio = S("ProvinciaColegio") : G_ProvinciaColegio2 = S("ProvinciaColegio2") : G_ProvinciaColegio3 = S("ProvinciaColegio3")
            G_ProvinciaColegio_Prefijo = S("ProvinciaColegio_Prefijo")
            G_Provincia_s = S("Provincia_s")
            G_nickColegio = S("nickColegio") : G_nickColegio2 = S("nickColegio2") : G_nickColegio3 = S("nickColegio3")
            G_AT02_1 = S("AT02_1") : G_AT02_2 = S("AT02_2") : G_AT02_3 = S("AT02_3")
            G_PaginaWeb = S("PaginaWeb")

            ' Carpetas y ficheros
            G_PathReportsNET = RutaLocal("PathReportsNET")
            ' On Windows DirectorySeparatorChar is "\", so RutaLocal returns the same string as
            ' Ruta there; the two differ only on other platforms.
            G_PathReportsNET_temporales = RutaLocal("PathReportsNET_temporales")
            G_HistoricosDiscos = RutaLocal("HistoricosDiscos")
            G_FotosColegiados = RutaLocal("FotosColegiados")
            ' These folders go through Ruta, so any "\" stored in their values is kept as it is.
            G_Carpeta_EMAIL_Masivo = Ruta("Carpeta_EMAIL_Masivo")
            G_CarpetaFacturacionMasiva = Ruta("CarpetaFacturacionMasiva")
            G_PathContabilidad_ruta = Ruta("PathContabilidad_ruta")
            G_PathContabilidad = Ruta("PathContabilidad")
            G_PathContabilidadFundacion = Ruta("PathContabilidadFundacion")
            DiscoDiarioObmeVex = Ruta("DiscoDiarioObmeVex")
            G_PathContabilidad_Subcuentas = Ruta("PathContabilidad_Subcuentas")
            G_PathCarpetasColegiadoExtranet = RutaLocal("PathCarpetasColegiadoExtranet")
            G_PathExpedientesAntiguosWeb = RutaLocal("PathExpedientesAntiguosWeb")
            G_PathColegiados = RutaLocal("PathColegiados")
            G_PathColegiadosWEB = RutaLocal("PathColegiadosWEB")
            G_PathBDDhistorico = Ruta("PathBDDhistorico")
            G_RutaEntradaSalida = Ruta("RutaEntradaSalida")
            G_RutaEscaner = Ruta("RutaEscaner")
            G_PathErrores = Ruta("PathErrores")
            G_PathAccesos = Ruta("PathAccesos")
            G_SMS_erroresSMS = Ruta("SMS_erroresSMS")
            G_PathCertificadoDigitalBELLAREX = Ruta("PathCertificadoDigitalBELLAREX")
            ' This value and the next three lines go through S, not Ruta, so they stay as raw text
            ' and are not joined to the program folder.
            G_pass_Certificado_COAATIE = S("pass_Certificado_COAATIE")
            G_galvatorV2 = Ruta("galvatorV2")
            G_PathgalvaTorAutentication = S("PathgalvaTorAutentication")
            G_RutaWeb = S("RutaWeb")

            ' Tarifas, cuentas contables y modo de trabajo
            G_IVA = D("IVA")
            ' Each amount falls back to 0 when its row is missing or vvalord is null.
            G_DescuentoDigital = D("DescuentoDigital")
            G_SuplementoGestionCobro = D("SuplementoGestionCobro")
            G_SuplementoGestionCobroMinimo = D("SuplementoGestionCobroMinimo")
            G_SuplementoNODigital = D("SuplementoNODigital")
            G_REDAP = D("REDAP")
            G_CIT = D("CIT")
            G_DIP_Min = D("DIP_Min")
            G_GestionesUrgentes = D("GestionesUrgentes")
            G_CoeficientePresupuestoColegial = D("CoeficientePresupuestoColegial")
            G_GastosDevolucion = D("GastosDevolucion")
            G_MAXIMO_IMPORTE_FACTURAR_AUTOMATIZACION = D("MAXIMO_IMPORTE_FACTURAR_AUTOMATIZACION")
            G_contaCuotaColegial = S("contaCuotaColegial") : G_contaCuotaColegial_GO = S("contaCuotaColegial_GO")
            G_contaCuotaColegial_HI = S("contaCuotaColegial_HI") : G_contaCuotaColegial_PA = S("contaCuotaColegial_PA")
            G_contaCuotaConsejo_GO = S("contaCuotaConsejo_GO") : G_contaCuotaConsejo_HI = S("contaCuotaConsejo_HI")
            G_contaCuotaConsejo_PA = S("contaCuotaConsejo_PA") : G_contaCuotaConsejo_TE = S("contaCuotaConsejo_TE")
            G_contaSRC = S("contaSRC")
            G_SRC_CuentaContable = S("SRC_CuentaContable")
            G_Honorarios_CuentaContable = S("Honorarios_CuentaContable")
            G_MODO_TRABAJO = S("MODO_TRABAJO")
            G_SEPA_CORE = S("SEPA_CORE")
            ' A missing TimeOut row gives 0.
            G_TimeOut = I("TimeOut")
            ' Any nonzero vvalori counts as True; a missing row or a null value gives False.
            G_PUNTOCONTROL_B = I("PUNTOCONTROL_B") <> 0
            G_SMS_PROVEEDOR = S("SMS_PROVEEDOR") : G_SMS_Usuario = S("SMS_Usuario") : G_SMS_Pass = S("SMS_Pass")
            G_SMS_ID = S("SMS_ID") : G_SMS_REMITENTE = S("SMS_REMITENTE") : G_SMS_URL = S("SMS_URL")
            G_VU_URL = S("VU_URL")
            G_AUZALAN_Usuario = S("AUZALAN_Usuario") : G_AUZALAN_Pass = S("AUZALAN_Pass")

            ' Usuario de este equipo
            G_Login_S = My.Settings.Usuario
            Dim usuario As New DataTable
            ' The login is passed as a parameter, so its text never becomes part of the SQL
            ' string.
            Dim cmdUsuario As New System.Data.SqlClient.SqlCommand("SELECT Nombre, Email, NivelAdministrador, NivelContabilidad, NivelRemesas FROM Usuarios WHERE Usuario=@Usuario", cn)
            cmdUsuario.Parameters.AddWithValue("@Usuario", G_Login_S)
            usuario.Load(cmdUsuario.ExecuteReader())
            ' With no matching row, the user's name, mail and permission flags are left as they
            ' were.
            If usuario.Rows.Count > 0 Then
                Dim u As DataRow = usuario.Rows(0)
                ' Concatenating with "" turns a DBNull name or email into an empty string.
                G_Usuario_Nombre = u("Nombre") & ""
                G_Usuario_Mail = u("Email") & ""
                ' AndAlso stops before CBool when the column is DBNull, so a null permission reads
                ' as False.
                G_Nivel_Administrador = Not IsDBNull(u("NivelAdministrador")) AndAlso CBool(u("NivelAdministrador"))
                G_Nivel_Contabilidad = Not IsDBNull(u("NivelContabilidad")) AndAlso CBool(u("NivelContabilidad"))
                G_Nivel_Remesas = Not IsDBNull(u("NivelRemesas")) AndAlso CBool(u("NivelRemesas"))
            End If

            ' These two calls run last, once every connection, variable and the user's login are
            ' in place.
            G_ultima_actualizacion = BuscarActualizaciones_OnLine()
            AlmacenarAcceso()
        End Sub

    End Class

End Namespace

''' <summary>
''' Estado común del programa: conexiones, ventana principal, ventanas de búsqueda abiertas y los
''' valores G_* que el arranque (My.MyApplication.CargarVariables) carga de My.Settings, de la tabla
''' Variables, de la tabla Usuarios y del servidor.
''' </summary>
Public Module variables

    ' ------------------------------ Conexiones ------------------------------
    Public cn As System.Data.SqlClient.SqlConnection
    ''' <summary>
    ''' Unlike cnBDDanterior, these are declared without New, so they stay Nothing until they are
    ''' assigned.
    ''' </summary>
    Public cnColegio As System.Data.SqlClient.SqlConnection
    Public cnExtranet As System.Data.SqlClient.SqlConnection
    ' Facturacion_Anterior la abre con netBDDanterior y la cierra al salir.
    Public cnBDDanterior As New System.Data.SqlClient.SqlConnection
    Public netccsyveZo As String = ""
    Public netBDDanterior As String = ""

    ' ------------------------------ Aplicación ------------------------------
    Public FORM_PRINCIPAL As fPrincipal
    Public Mi_Version As String = ""
    Public G_Compilacion As Boolean
    Public G_NombreAplicacion As String = ""
    Public G_ultima_actualizacion As String = ""

    ' Fecha del servidor: G_FechaServidor_S sin hora (se concatena en el SQL como dd/MM/yyyy).
    Public G_FechaServidor_S As Date
    Public G_FechaServidor_S_larga As String = ""

    ' ------------------------------ Usuario (tabla Usuarios) ------------------------------
    Public G_Login_S As String = ""
    Public G_Usuario_Nombre As String = ""
    Public G_Usuario_Mail As String = ""
    ''' <summary>
    ''' Booleans start as False, so until the user's row is loaded every permission reads as denied.
    ''' </summary>
    Public G_Nivel_Administrador As Boolean
    Public G_Nivel_Contabilidad As Boolean
    Public G_Nivel_Remesas As Boolean

    ' ------------------------------ Colegio (My.Settings) ------------------------------
    Public G_NombreColegio, G_NombreColegio2, G_NombreColegio3 As String
    ''' <summary>
    ''' In each of these lines the As String applies to every name listed, and none has an
    ''' initialiser, so all start as Nothing rather than "".
    ''' </summary>
    Public G_CIFColegio, G_CIFColegio2, G_CIFColegio3 As String
    Public G_DireccionColegio, G_DireccionColegio2, G_DireccionColegio3 As String
    Public G_CPColegio, G_CPColegio2, G_CPColegio3 As String
    Public G_PoblacionColegio, G_PoblacionColegio2, G_PoblacionColegio3 As String
    ''' <summary>
    ''' The stamp routines compare G_ProvinciaColegio in upper case to choose the entity name, and
    ''' any province they do not list falls to their Case Else branch.
    ''' </summary>
    Public G_ProvinciaColegio, G_ProvinciaColegio2, G_ProvinciaColegio3 As String
    Public G_ProvinciaColegio_Prefijo As String
    Public G_Provincia_s As String
    ''' <summary>
    ''' For agency stamps in provinces without a fixed name, G_nickColegio2 is joined to the
    ''' province with a space.
    ''' </summary>
    Public G_nickColegio, G_nickColegio2, G_nickColegio3 As String
    Public G_AT02_1, G_AT02_2, G_AT02_3 As String
    Public G_PaginaWeb As String

    ' ------------------------------ Carpetas, ficheros y direcciones (My.Settings) ------------------------------
    Public G_PathReportsNET As String
    Public G_PathReportsNET_temporales As String
    Public G_HistoricosDiscos As String
    Public G_FotosColegiados As String
    Public G_Carpeta_EMAIL_Masivo As String
    Public G_CarpetaFacturacionMasiva As String
    Public G_PathContabilidad_ruta As String
    Public G_PathContabilidad As String
    Public G_PathContabilidadFundacion As String
    Public DiscoDiarioObmeVex As String
    Public G_PathContabilidad_Subcuentas As String
    Public G_PathCarpetasColegiadoExtranet As String
    Public G_PathExpedientesAntiguosWeb As String
    Public G_PathColegiados As String
    Public G_PathColegiadosWEB As String
    Public G_PathBDDhistorico As String
    Public G_RutaEntradaSalida As String
    Public G_RutaEscaner As String
    Public G_PathErrores As String
    Public G_PathAccesos As String
    Public G_SMS_erroresSMS As String
    Public G_PathCertificadoDigitalBELLAREX As String
    Public G_pass_Certificado_COAATIE As String
    Public G_galvatorV2 As String
    Public G_PathgalvaTorAutentication As String
    Public G_RutaWeb As String

    ' ------------------------------ Tabla Variables ------------------------------
    Public G_IVA As Double
    Public G_DescuentoDigital As Double
    Public G_SuplementoGestionCobro As Double
    Public G_SuplementoGestionCobroMinimo As Double
    Public G_SuplementoNODigital As Double
    Public G_REDAP As Double
    Public G_CIT As Double
    Public G_DIP_Min As Double
    Public G_GestionesUrgentes As Double
    Public G_CoeficientePresupuestoColegial As Double
    Public G_GastosDevolucion As Double
    Public G_MAXIMO_IMPORTE_FACTURAR_AUTOMATIZACION As Double
    Public G_contaCuotaColegial, G_contaCuotaColegial_GO, G_contaCuotaColegial_HI, G_contaCuotaColegial_PA As String
    Public G_contaCuotaConsejo_GO, G_contaCuotaConsejo_HI, G_contaCuotaConsejo_PA, G_contaCuotaConsejo_TE As String
    Public G_contaSRC As String
    Public G_SRC_CuentaContable As String
    Public G_Honorarios_CuentaContable As String
    Public G_MODO_TRABAJO As String
    Public G_SEPA_CORE As String
    Public G_TimeOut As Integer
    Public G_PUNTOCONTROL_B As Boolean
    Public G_SMS_PROVEEDOR, G_SMS_Usuario, G_SMS_Pass, G_SMS_ID, G_SMS_REMITENTE, G_SMS_URL As String
    Public G_VU_URL As String
    Public G_AUZALAN_Usuario, G_AUZALAN_Pass As String

    ' ------------------------------ Correo (funcionesGenerales.ConfigurarEmaildeSalida) ------------------------------
    Public G_MAIL_usuario As String
    Public G_MAIL_password As String
    Public G_MAIL_puerto As Integer
    Public G_MAIL_host As String
    Public G_MAIL_email_From As String
    ''' <summary>
    ''' These two start as empty strings, unlike the other mail fields, which start as Nothing,
    ''' False or 0.
    ''' </summary>
    Public G_MAIL_email_toreply As String = ""
    Public G_MAIL_email_copiadetodo As String = ""
    Public G_MAIL_SSL As Boolean

    ' ------------------------------ Códigos de paso entre formularios ------------------------------
    Public G_Temp_codColegiado As Long
    Public G_Temp_codCliente As Long

    ' ------------------------------ Colores ------------------------------
    Public G_colorBotonesNormal As Color = Color.FromArgb(17, 109, 156)
    Public G_colorBotonesDeshabilitado As Color = Color.Silver
    Public G_colorFondoTextBox As Color = Color.LightYellow
    ' Colores de celda de Excel (Interior.Color / Font.Color).
    Public G_ColorAzulClaro As Integer = RGB(221, 235, 247)
    Public G_colorAzulOscuro As Integer = RGB(17, 109, 156)
    ''' <summary>
    ''' All three components at 255 give 16777215.
    ''' </summary>
    Public G_colorBlanco As Integer = RGB(255, 255, 255)

    ' Alineación de párrafos PDF (valores de iTextSharp Element.ALIGN_*).
    Public Enum Alineacion
        ''' <summary>
        ''' The numbers are passed on as the iTextSharp alignment values, so renumbering these
        ''' members would change how paragraphs are aligned.
        ''' </summary>
        Izquierda = 0
        Centrado = 1
        Derecha = 2
        Justificado = 3
    End Enum

    ' ------------------------------ Ventanas de búsqueda abiertas ------------------------------
    Public Public_form_fBusquedasColegiados As fbusquedacol
    Public Public_form_fBusquedasPropietarios As fbusquedapro
    Public Public_form_fBusquedasClientes As fbusquedacli
    Public Public_form_fBusquedasContratos As fbusquedacon
    Public Public_form_fBusquedasContratosInternos As fbusquedaconInterno
    Public Public_form_fBusquedasFacturas As fbusquedafactura
    Public Public_form_fBusquedasFacturas_V2 As fbusquedafactura_v2
    Public Public_form_fBusquedasCursos As fbusquedacur

End Module

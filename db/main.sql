-- syveZo: main database (connection cn), T-SQL as SQL Server holds it.
-- Tables and columns are the ones the program's code reads and writes; base rows at the end.
-- Invoice tables are named by the rows of _adm_facturaciontablas (company, year): every line exists for 2026;
-- FACTVARIOSCUOTA, FACTVARIOSCUOTAABONOS, FACTMUSAAT, FACTMUSAATABONOS, FACTLIQUIDACION and FACTVISADOSPROPIETARIOS
-- also for 2015-2025, because the code reads them year by year from 2015 (this college's first year) to the current one.
-- COAATICC and COAATICR also for 2025: the donations return (model 182) declares the year before the current one.


CREATE TABLE _adm_correoelectronico (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    mail_email_copiadetodo nvarchar(255) NULL,
    mail_email_from nvarchar(255) NULL,
    mail_email_toreply nvarchar(255) NULL,
    mail_host nvarchar(255) NULL,
    mail_password nvarchar(255) NULL,
    mail_puerto int NULL,
    mail_ssl bit NULL,
    mail_usuario nvarchar(255) NULL,
    prioridad int NULL
)
GO

CREATE TABLE _adm_facturaciontablas (
    tablafacturasreal nvarchar(100) NOT NULL PRIMARY KEY,
    abono bit NULL,
    ejercicio int NULL,
    empresa nvarchar(100) NULL,
    factura nvarchar(255) NULL,
    id int NULL,
    linea nvarchar(100) NULL,
    numfactcompleto nvarchar(255) NULL,
    plantilla nvarchar(255) NULL,
    rectificada bit NULL,
    tablafacturasmostrar nvarchar(100) NULL
)
GO

CREATE TABLE _adm_formaspago (
    clave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    cuentacontable nvarchar(50) NULL DEFAULT '',
    formapago nvarchar(255) NULL
)
GO

CREATE TABLE _adm_tmp_asiento_apertura (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    colegio nvarchar(50) NULL,
    importe decimal(18,2) NULL,
    numcol nvarchar(20) NULL
)
GO

CREATE TABLE _temp_generica (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    booleano1 bit NULL,
    booleano2 bit NULL,
    fecha datetime NULL,
    fecha1 datetime NULL,
    fichero nvarchar(255) NULL,
    numerico1 decimal(18,2) NULL,
    numerico2 decimal(18,2) NULL,
    numerico3 decimal(18,2) NULL,
    numerico4 decimal(18,2) NULL,
    numintger1 int NULL,
    numintger2 int NULL,
    numintger3 int NULL,
    rclave int NULL,
    rcliente int NULL,
    rconcepto1 nvarchar(255) NULL,
    rcuentasalida nvarchar(255) NULL,
    rfechacreacion datetime NULL,
    rimporte decimal(18,2) NULL,
    rorigen int NULL,
    ruta nvarchar(255) NULL,
    subcarpeta nvarchar(255) NULL,
    texto1 nvarchar(max) NULL,
    texto2 nvarchar(max) NULL,
    texto3 nvarchar(max) NULL,
    texto4 nvarchar(max) NULL,
    texto5 nvarchar(max) NULL,
    texto6 nvarchar(max) NULL,
    texto7 nvarchar(max) NULL,
    texto8 nvarchar(max) NULL,
    texto9 nvarchar(max) NULL
)
GO

CREATE TABLE _temp_generica_110 (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    campo1 nvarchar(255) NULL,
    campo2 nvarchar(255) NULL,
    campo3 nvarchar(255) NULL,
    campo4 nvarchar(255) NULL,
    campo5 nvarchar(255) NULL,
    campo6 nvarchar(255) NULL,
    campo7 nvarchar(255) NULL,
    campo8 nvarchar(255) NULL,
    campo9 nvarchar(255) NULL,
    campo10 nvarchar(255) NULL,
    campo11 nvarchar(255) NULL,
    campo12 nvarchar(255) NULL,
    campo13 nvarchar(255) NULL,
    campo14 nvarchar(255) NULL,
    campo15 nvarchar(255) NULL,
    campo16 nvarchar(255) NULL,
    campo17 nvarchar(255) NULL,
    campo18 nvarchar(255) NULL,
    campo19 nvarchar(255) NULL,
    campo20 nvarchar(255) NULL,
    campo21 nvarchar(255) NULL,
    campo22 nvarchar(255) NULL,
    campo23 nvarchar(255) NULL,
    campo24 nvarchar(255) NULL,
    campo25 nvarchar(255) NULL,
    campo26 nvarchar(255) NULL,
    campo27 nvarchar(255) NULL,
    campo28 nvarchar(255) NULL,
    campo29 nvarchar(255) NULL,
    campo30 nvarchar(255) NULL,
    campo31 nvarchar(255) NULL,
    campo32 nvarchar(255) NULL,
    campo33 nvarchar(255) NULL,
    campo34 nvarchar(255) NULL,
    campo35 nvarchar(255) NULL,
    campo36 nvarchar(255) NULL,
    campo37 nvarchar(255) NULL,
    campo38 nvarchar(255) NULL,
    campo39 nvarchar(255) NULL,
    campo40 nvarchar(255) NULL,
    campo41 nvarchar(255) NULL,
    campo42 nvarchar(255) NULL,
    campo43 nvarchar(255) NULL,
    campo44 nvarchar(255) NULL,
    campo45 nvarchar(255) NULL,
    campo46 nvarchar(255) NULL,
    campo47 nvarchar(255) NULL,
    campo48 nvarchar(255) NULL,
    campo49 nvarchar(255) NULL,
    campo50 nvarchar(255) NULL,
    campo51 nvarchar(255) NULL,
    campo52 nvarchar(255) NULL,
    campo53 nvarchar(255) NULL,
    campo54 nvarchar(255) NULL,
    campo55 nvarchar(255) NULL,
    campo56 nvarchar(255) NULL,
    campo57 nvarchar(255) NULL,
    campo58 nvarchar(255) NULL,
    campo59 nvarchar(255) NULL,
    campo60 nvarchar(255) NULL,
    campo61 nvarchar(255) NULL,
    campo62 nvarchar(255) NULL,
    campo63 nvarchar(255) NULL,
    campo64 nvarchar(255) NULL,
    campo65 nvarchar(255) NULL,
    campo66 nvarchar(255) NULL,
    campo67 nvarchar(255) NULL,
    campo68 nvarchar(255) NULL,
    campo69 nvarchar(255) NULL,
    campo70 nvarchar(255) NULL,
    campo71 nvarchar(255) NULL,
    campo72 nvarchar(255) NULL,
    campo73 nvarchar(255) NULL,
    campo74 nvarchar(255) NULL,
    campo75 nvarchar(255) NULL,
    campo76 nvarchar(255) NULL,
    campo77 nvarchar(255) NULL,
    campo78 nvarchar(255) NULL,
    campo79 nvarchar(255) NULL,
    campo80 nvarchar(255) NULL,
    campo81 nvarchar(255) NULL,
    campo82 nvarchar(255) NULL,
    campo83 nvarchar(255) NULL,
    campo84 nvarchar(255) NULL,
    campo85 nvarchar(255) NULL,
    campo86 nvarchar(255) NULL,
    campo87 nvarchar(255) NULL,
    campo88 nvarchar(255) NULL,
    campo89 nvarchar(255) NULL,
    campo90 nvarchar(255) NULL,
    campo91 nvarchar(255) NULL,
    campo92 nvarchar(255) NULL,
    campo93 nvarchar(255) NULL,
    campo94 nvarchar(255) NULL,
    campo95 nvarchar(255) NULL,
    campo96 nvarchar(255) NULL,
    campo97 nvarchar(255) NULL,
    campo98 nvarchar(255) NULL,
    campo99 nvarchar(255) NULL,
    campo100 nvarchar(255) NULL,
    campo101 nvarchar(255) NULL,
    campo102 nvarchar(255) NULL,
    campo103 nvarchar(255) NULL,
    campo104 nvarchar(255) NULL,
    campo105 nvarchar(255) NULL,
    campo106 nvarchar(255) NULL
)
GO

CREATE TABLE _textos (
    codigo nvarchar(50) NOT NULL PRIMARY KEY,
    texto nvarchar(max) NULL
)
GO

CREATE TABLE actualizaciones (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    descripcion nvarchar(max) NULL,
    fecha datetime NULL
)
GO

CREATE TABLE agenda_avisos (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    fechaaviso datetime NULL,
    observaciones nvarchar(max) NULL,
    para nvarchar(255) NULL,
    pendiente bit NULL,
    tituloaviso nvarchar(255) NULL
)
GO

CREATE TABLE almacen (
    clave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    num_contenedor nvarchar(255) NULL,
    ub_celda nvarchar(255) NULL,
    ub_pasillo nvarchar(255) NULL,
    ub_profundidad nvarchar(255) NULL
)
GO

-- A contract stored in a container: avclave is the container's clave (almacen), shared by its contracts.
CREATE TABLE almacen_visados (
    avclave int NULL,
    avncontrato int NULL
)
GO

CREATE TABLE aux_busqueda_colegiadocliente_sql (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    agente nvarchar(255) NULL,
    cliente_from nvarchar(max) NULL,
    cliente_select nvarchar(max) NULL,
    cliente_where nvarchar(max) NULL,
    codigo nvarchar(50) NULL,
    colegiado_from nvarchar(max) NULL,
    colegiado_select nvarchar(max) NULL,
    colegiado_where nvarchar(max) NULL,
    consulta_nombre nvarchar(max) NULL,
    consulta_orderby nvarchar(max) NULL,
    movil nvarchar(50) NULL,
    nombre nvarchar(255) NULL
)
GO

CREATE TABLE aux_busqueda_colegiados (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    nombrecamporeal nvarchar(255) NULL,
    nombrecamporetocado nvarchar(255) NULL,
    orden int NULL,
    tipocampo nvarchar(50) NULL
)
GO

CREATE TABLE aux_busqueda_colegiados_marcadores (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    archivo nvarchar(255) NULL,
    descripcion nvarchar(max) NULL
)
GO

CREATE TABLE aux_busqueda_colegiados_sql (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    consulta_from nvarchar(max) NULL,
    consulta_nombre nvarchar(max) NULL,
    consulta_orderby nvarchar(max) NULL,
    consulta_select nvarchar(max) NULL,
    consulta_where nvarchar(max) NULL,
    tipo nvarchar(50) NULL
)
GO

CREATE TABLE aux_busqueda_compleja_sql (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    consulta_bdd nvarchar(max) NULL,
    consulta_nombre nvarchar(max) NULL,
    consulta_sql nvarchar(max) NULL,
    imagen nvarchar(255) NULL,
    parametro1 nvarchar(255) NULL,
    parametro2 nvarchar(255) NULL,
    parametro3 nvarchar(255) NULL,
    parametro4 nvarchar(255) NULL,
    parametro5 nvarchar(255) NULL
)
GO

CREATE TABLE aux_busqueda_contratos (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    nombrecamporeal nvarchar(255) NULL,
    nombrecamporetocado nvarchar(255) NULL,
    orden int NULL,
    tablas nvarchar(max) NULL,
    tipocampo nvarchar(50) NULL,
    tipointervencionprofesional int NULL,
    tipoobra int NULL,
    [where] nvarchar(max) NULL
)
GO

CREATE TABLE aux_busqueda_cursos (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    nombrecamporeal nvarchar(255) NULL,
    nombrecamporetocado nvarchar(255) NULL,
    orden int NULL,
    tablas nvarchar(max) NULL,
    tipocampo nvarchar(50) NULL,
    [where] nvarchar(max) NULL
)
GO

CREATE TABLE aux_busqueda_facturas (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    nombrecamporeal nvarchar(255) NULL,
    nombrecamporetocado nvarchar(255) NULL,
    orden int NULL,
    tipocampo nvarchar(50) NULL
)
GO

CREATE TABLE aux_busqueda_propietarios (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    nombrecamporeal nvarchar(255) NULL,
    nombrecamporetocado nvarchar(255) NULL,
    orden int NULL,
    tipocampo nvarchar(50) NULL
)
GO

CREATE TABLE aux_busqueda_remesas (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    nombrecamporeal nvarchar(255) NULL,
    nombrecamporetocado nvarchar(255) NULL,
    orden int NULL,
    tablas nvarchar(max) NULL,
    tipocampo nvarchar(50) NULL,
    [where] nvarchar(max) NULL
)
GO

CREATE TABLE AVISOS2015 (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    numcontrato int NULL,
    codcolegiado int NULL,
    fvccliente int NULL,
    codpropietario int NULL,
    fecha datetime NULL,
    fvccuentacontable nvarchar(50) NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    iva decimal(18,2) NULL,
    irpf decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    pagado bit NULL,
    pagado_tpv bit NULL,
    incluir347 bit NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL
)
GO

CREATE TABLE avisoscartas (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    accantidadhonorarios1 decimal(18,2) NULL,
    accantidadhonorarios2 decimal(18,2) NULL,
    accantidadhonorarios3 decimal(18,2) NULL,
    accantidadhonorarios4 decimal(18,2) NULL,
    accantidadhonorarios5 decimal(18,2) NULL,
    acccolegiado int NULL,
    accodpropietario int NULL,
    acconceptoshonorarios1 nvarchar(255) NULL,
    acconceptoshonorarios2 nvarchar(255) NULL,
    acconceptoshonorarios3 nvarchar(255) NULL,
    acconceptoshonorarios4 nvarchar(255) NULL,
    acconceptoshonorarios5 nvarchar(255) NULL,
    acfacturaorigen int NULL,
    acfacturaorigentabla nvarchar(255) NULL,
    acfechaanterior datetime NULL,
    acfechaemision datetime NULL,
    acimporte decimal(18,2) NULL,
    acimpreso bit NULL,
    acirpf decimal(18,2) NULL,
    acirpf_vi decimal(18,2) NULL,
    aciva decimal(18,2) NULL,
    acmodelo nvarchar(255) NULL,
    acncontrato int NULL,
    acnumaviso int NULL,
    acpagado bit NULL
)
GO

CREATE TABLE bancos (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    gbbanco nvarchar(255) NULL,
    gbbic nvarchar(255) NULL,
    gbcuenta nvarchar(50) NULL,
    gbempresa nvarchar(255) NULL,
    gbpreferido bit NULL,
    gbsubcuentacontable nvarchar(255) NULL,
    remesas_at02 nvarchar(50) NULL
)
GO

CREATE TABLE bancoslistado (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    lbbic nvarchar(255) NULL,
    lbentidad nvarchar(255) NULL
)
GO

CREATE TABLE bu_cuadrotarifas (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ip nvarchar(20) NULL,
    minimo decimal(18,2) NULL,
    tabla nvarchar(255) NULL,
    tarifa decimal(18,2) NULL,
    [to] nvarchar(20) NULL,
    visado decimal(18,2) NULL
)
GO

CREATE TABLE C_MUSAAT (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    c decimal(18,4) NULL,
    coeficienteredap decimal(18,4) NULL,
    coeficientevisado decimal(18,4) NULL,
    ip nvarchar(20) NULL,
    tarifa nvarchar(50) NULL,
    [to] nvarchar(20) NULL
)
GO

CREATE TABLE clientes (
    ccliente int NOT NULL PRIMARY KEY,
    acreedor nvarchar(255) NULL,
    ccabonos nvarchar(50) NULL,
    cccargos nvarchar(50) NULL,
    ccolegiado int NULL,
    ccolegiadooficial nvarchar(20) NULL,
    cif_representante nvarchar(255) NULL,
    cp nvarchar(10) NULL,
    cuentacontableacreedor nvarchar(50) NULL,
    cuentacontabledeudor nvarchar(50) NULL,
    deudor nvarchar(255) NULL,
    direccion nvarchar(255) NULL,
    dni nvarchar(20) NULL,
    [e-mail] nvarchar(255) NULL,
    esalumno bit NULL,
    esprofesor bit NULL,
    filtro nvarchar(255) NULL,
    localidad nvarchar(255) NULL,
    movil nvarchar(50) NULL,
    nombre nvarchar(255) NULL,
    nombre_representante nvarchar(255) NULL,
    observaciones nvarchar(max) NULL,
    paginaweb nvarchar(255) NULL,
    provincia nvarchar(100) NULL
)
GO

CREATE TABLE COAATIBB2017 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE COAATIBB2026 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE COAATICC2017 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE COAATICC2025 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE COAATICR2025 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE COAATICC2026 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE COAATICR2026 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE COAATISR2026 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE COAATISS2026 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE codigosrechazo (
    codigo nvarchar(50) NOT NULL PRIMARY KEY,
    definicion nvarchar(255) NULL
)
GO

CREATE TABLE coeficientes (
    nomcoef nvarchar(100) NOT NULL PRIMARY KEY,
    valorcoef nvarchar(255) NULL
)
GO

CREATE TABLE colegiado_movcolegiado (
    clave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    cambiodireccion nvarchar(255) NULL,
    categoria nvarchar(255) NULL,
    ccolegiado int NULL,
    estado nvarchar(50) NULL,
    fechacambio datetime NULL,
    nmov int NULL,
    observaciones nvarchar(max) NULL,
    situacion nvarchar(50) NULL,
    tipoprofesional nvarchar(255) NULL
)
GO

CREATE TABLE colegiados_notas (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ccolegiado int NULL,
    fecha datetime NULL,
    nota nvarchar(max) NULL,
    usuario nvarchar(255) NULL
)
GO

CREATE TABLE colegiados (
    ccolegiado int NOT NULL PRIMARY KEY,
    acreditado nvarchar(50) NULL,
    alta nvarchar(255) NULL,
    apellidos nvarchar(255) NULL,
    asalariado nvarchar(255) NULL,
    baja nvarchar(255) NULL,
    bonovisado bit NULL,
    cagente nvarchar(255) NULL,
    causabaja nvarchar(255) NULL,
    ccabonos nvarchar(50) NULL,
    cccargos nvarchar(50) NULL,
    ccodigocsv nvarchar(50) NULL,
    ccolegiadoconsaldo bit NULL,
    ccolegiadooficial nvarchar(20) NULL,
    cconfiscal bit NULL,
    cdemarcacion nvarchar(255) NULL,
    cejerciente nvarchar(255) NULL,
    cfechacaducidad datetime NULL,
    cfechafintitulacion0 datetime NULL,
    cfechafintitulacion1 datetime NULL,
    cfechafintitulacion2 datetime NULL,
    cfechafintitulacion3 datetime NULL,
    cfechaprimeracolegiacion datetime NULL,
    cfechasrcbaja datetime NULL,
    cfechasrcefecto datetime NULL,
    cibanagenciaabonos nvarchar(255) NULL,
    cibanagenciacargos nvarchar(255) NULL,
    cnaturalde_poblacion nvarchar(255) NULL,
    cnaturalde_provincia nvarchar(255) NULL,
    codcsv nvarchar(50) NULL,
    complementog1 nvarchar(255) NULL,
    conactivatie bit NULL,
    conmusat bit NULL,
    conpremaat bit NULL,
    contratado nvarchar(255) NULL,
    corganismo nvarchar(255) NULL,
    cp nvarchar(10) NULL,
    cpddireccion bit NULL DEFAULT 0,
    cpdemail bit NULL DEFAULT 0,
    cpdtm bit NULL DEFAULT 0,
    cpdto bit NULL DEFAULT 0,
    cpdtp bit NULL DEFAULT 0,
    csituacion nvarchar(50) NULL,
    ctipopoliza nvarchar(50) NULL,
    cuenta_cargos nvarchar(50) NULL,
    cuentacontableacreedor nvarchar(50) NULL,
    cuentacontabledeudor nvarchar(50) NULL,
    cuota decimal(18,2) NULL,
    cuota_colegial decimal(18,2) NULL,
    cuota_colegial2 bit NULL,
    cuotabanco decimal(18,2) NULL,
    cuotacolegial decimal(18,2) NULL,
    cuotacolegial2 decimal(18,2) NULL,
    delegacion nvarchar(50) NULL,
    direccion nvarchar(255) NULL,
    dni nvarchar(20) NULL,
    [e-mail] nvarchar(255) NULL,
    ejerciciolibreprofesion nvarchar(255) NULL,
    ejerciente nvarchar(255) NULL,
    email nvarchar(255) NULL,
    empresario nvarchar(255) NULL,
    escuela01 nvarchar(255) NULL,
    escuela02 nvarchar(255) NULL,
    escuela03 nvarchar(255) NULL,
    escuela04 nvarchar(255) NULL,
    escuela05 nvarchar(255) NULL,
    escuela06 nvarchar(255) NULL,
    escuela07 nvarchar(255) NULL,
    escuela08 nvarchar(255) NULL,
    escuela09 nvarchar(255) NULL,
    exento nvarchar(255) NULL,
    fax nvarchar(50) NULL,
    fecha_alta_activatie datetime NULL,
    fechabaja datetime NULL,
    fechacobro datetime NULL,
    fechacolegiado datetime NULL,
    fechacreado datetime NULL,
    fechamodificacion datetime NULL,
    fechanacimiento datetime NULL,
    funcionario nvarchar(255) NULL,
    fund nvarchar(255) NULL,
    grupo nvarchar(50) NULL,
    id_colegiado int NULL,
    importecobertura decimal(18,2) NULL,
    importecobro decimal(18,2) NULL,
    incom_activo bit NULL,
    incom_descripcion nvarchar(max) NULL,
    incom_f_fin datetime NULL,
    incom_f_inicio datetime NULL,
    incom_organismo nvarchar(255) NULL,
    inhab_activo bit NULL,
    inhab_cod_origen_inhabilitacion nvarchar(255) NULL,
    inhab_cod_tipo_inhabilitacion nvarchar(255) NULL,
    inhab_descripcion nvarchar(max) NULL,
    inhab_f_fin datetime NULL,
    inhab_f_inicio datetime NULL,
    jubilado nvarchar(255) NULL,
    liberal nvarchar(255) NULL,
    movil nvarchar(50) NULL,
    musaatplus nvarchar(50) NULL,
    naturalde_cp nvarchar(255) NULL,
    naturalezajuridica nvarchar(255) NULL,
    nif nvarchar(20) NULL,
    nmusaat nvarchar(50) NULL,
    nombre nvarchar(255) NULL,
    noremesar bit NULL,
    noremesarpremaat nvarchar(255) NULL,
    noremesarsrc nvarchar(255) NULL,
    npoliza nvarchar(50) NULL,
    npremaat nvarchar(255) NULL,
    numcol nvarchar(20) NULL,
    numconsejo nvarchar(255) NULL,
    observaciones nvarchar(max) NULL,
    oficina nvarchar(255) NULL,
    oficio_ejecucion nvarchar(255) NULL,
    oficio_normal nvarchar(255) NULL,
    paginaweb nvarchar(255) NULL,
    particular nvarchar(255) NULL,
    poblacion nvarchar(100) NULL,
    preciootros decimal(18,2) NULL,
    premaat_situacion nvarchar(255) NULL,
    primafijasrc decimal(18,2) NULL,
    procedencia nvarchar(255) NULL,
    provincia nvarchar(100) NULL,
    regtitulo nvarchar(255) NULL,
    responsabilidadcivil decimal(18,2) NULL,
    rgpd1 nvarchar(255) NULL,
    sexo nvarchar(10) NULL,
    situacion nvarchar(50) NULL,
    sociedad bit NULL,
    src1 decimal(18,2) NULL DEFAULT 0,
    src2 decimal(18,2) NULL DEFAULT 0,
    trabajoadministracion nvarchar(255) NULL,
    vuactividad nvarchar(255) NULL,
    vuadministrador1 nvarchar(255) NULL,
    vuadministrador1dni nvarchar(255) NULL,
    vuadministrador2 nvarchar(255) NULL,
    vuadministrador2dni nvarchar(255) NULL,
    vuaparejador bit NULL,
    vuapellidos nvarchar(255) NULL,
    vuarquitectotecnico bit NULL,
    vucddatos_email bit NULL,
    vucddatos_fax bit NULL,
    vucddatos_movil bit NULL,
    vucddatos_telefono bit NULL,
    vucddatos_url bit NULL,
    vucp nvarchar(255) NULL,
    vudomicilio nvarchar(255) NULL,
    vuduracionsociedad nvarchar(255) NULL,
    vuemail nvarchar(255) NULL,
    vufax nvarchar(255) NULL,
    vufechaescritura datetime NULL,
    vufechatitulacion1 datetime NULL,
    vufechatitulacion2 datetime NULL,
    vufechatitulacion3 datetime NULL,
    vufechatitulacion4 datetime NULL,
    vufechatitulacion5 datetime NULL,
    vufechatitulacion6 datetime NULL,
    vufechatitulacion7 datetime NULL,
    vufechatitulacion8 datetime NULL,
    vufechatitulacion9 datetime NULL,
    vuformajuridica nvarchar(255) NULL,
    vuinformacioncomercial bit NULL,
    vuingenieroedificacion bit NULL,
    vunombre nvarchar(255) NULL,
    vunotarioautorizante nvarchar(255) NULL,
    vunumregmercantil nvarchar(255) NULL,
    vuordenprotocolo nvarchar(255) NULL,
    vuotratitulacion nvarchar(255) NULL,
    vuotro bit NULL,
    vupoblacion nvarchar(255) NULL,
    vuprovincia nvarchar(255) NULL,
    vureseniaescritura nvarchar(255) NULL,
    vusociedadvolcardatos bit NULL,
    vutelefono1 nvarchar(255) NULL,
    vutelefono2 nvarchar(255) NULL,
    vutitulacion1 bit NULL,
    vutitulacion2 bit NULL,
    vutitulacion3 bit NULL,
    vutitulacion4 bit NULL,
    vutitulacion5 bit NULL,
    vutitulacion6 bit NULL,
    vutitulacion7 bit NULL,
    vutitulacion8 bit NULL,
    vutitulacion9 bit NULL,
    vuweb nvarchar(255) NULL,
    wsactualizar int NULL,
    casalariado bit NULL,
    cescuelauniversitaria nvarchar(255) NULL,
    cfuncionario bit NULL,
    claveseguridadsocial nvarchar(255) NULL,
    cliberal bit NULL,
    cotros bit NULL,
    cporreferencia bit NULL,
    facebook nvarchar(255) NULL,
    fechaaltamutua1 datetime NULL,
    fechaaltamutua2 datetime NULL,
    fechamutualpas1 datetime NULL,
    fechamutualpas2 datetime NULL,
    fechaterminocarrera datetime NULL,
    linkedin nvarchar(255) NULL,
    twitter nvarchar(255) NULL
)
GO

CREATE TABLE colegiados_dorteno (
    ccolegiado int NOT NULL PRIMARY KEY,
    ccolegiadooficial nvarchar(255) NULL,
    cole_col nvarchar(255) NULL,
    zur_alta nvarchar(255) NULL,
    zur_cer nvarchar(255) NULL,
    zur_cob nvarchar(255) NULL,
    zur_codcolegiado nvarchar(255) NULL,
    zur_codpropietario nvarchar(255) NULL,
    zur_data_alta nvarchar(255) NULL,
    zur_data_baja nvarchar(255) NULL,
    zur_moros nvarchar(255) NULL,
    zur_moti_baja nvarchar(255) NULL,
    zur_num_sin nvarchar(255) NULL,
    zur_pol nvarchar(255) NULL,
    zur_tram nvarchar(255) NULL
)
GO

CREATE TABLE conceptos (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    codconcepto nvarchar(255) NULL,
    concepto nvarchar(255) NULL,
    conceptogeneral nvarchar(255) NULL,
    cuentacontable nvarchar(255) NULL,
    departamento nvarchar(50) NULL,
    descripcion nvarchar(max) NULL,
    fvccuentacontable nvarchar(50) NULL,
    importe decimal(18,2) NULL,
    incluir347 bit NULL,
    iva decimal(18,2) NULL,
    precio decimal(18,2) NULL,
    proyecto nvarchar(255) NULL
)
GO

CREATE TABLE contratadopor (
    cporcontrato int NOT NULL,
    cporpropietario int NOT NULL,
    porcentaje decimal(18,2) NULL,
    PRIMARY KEY (cporcontrato, cporpropietario)
)
GO

CREATE TABLE contrato_digitalizacion (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    dig_ncontrato nvarchar(255) NULL
)
GO

CREATE TABLE contrato_movimientos (
    clave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    mov_denominacion nvarchar(255) NULL,
    mov_descripcion nvarchar(max) NULL,
    mov_fecha datetime NULL DEFAULT GETDATE(),
    mov_ncontrato int NULL,
    mov_usuario nvarchar(255) NULL
)
GO

CREATE TABLE contratos (
    ncontrato int NOT NULL PRIMARY KEY,
    ampliacionobra int NULL,
    ampliacionobranueva nvarchar(255) NULL,
    aniovisado nvarchar(255) NULL,
    anulado bit NULL,
    autorarquitecto nvarchar(255) NULL,
    autorarquitectoviejo nvarchar(255) NULL,
    ayuntamiento nvarchar(100) NULL,
    banco nvarchar(255) NULL,
    c_gestioncobro bit NULL,
    cchkbonificacion bit NULL,
    cchkcfoconjunto bit NULL,
    cchkcfosoloaparejador bit NULL,
    cchkcfounico bit NULL,
    cchkcierrecustodia bit NULL,
    cchkincidencias bit NULL,
    cchkordenes bit NULL,
    cchkotros bit NULL,
    cchkredap bit NULL DEFAULT 0,
    cchkurgente bit NULL,
    cchkvo bit NULL,
    ccodigocsv nvarchar(50) NULL,
    ccodigoobra nvarchar(255) NULL,
    cctp bit NULL DEFAULT 0,
    cestadodigital int NULL,
    cestadoexportacion int NULL,
    cfechaextorno datetime NULL,
    cfootros nvarchar(255) NULL,
    cformapagodigital nvarchar(255) NULL,
    cgmusaat bit NULL,
    chonorarios1plazo decimal(18,2) NULL,
    cip nvarchar(255) NULL,
    cit bit NULL,
    clasetrabajo nvarchar(255) NULL,
    cncontratoexportacion int NULL,
    cncontratoexportacion2 nvarchar(255) NULL,
    cnewdireccion nvarchar(255) NULL,
    cnewescalera nvarchar(255) NULL,
    cnewnumero nvarchar(255) NULL,
    cnewpiso nvarchar(255) NULL,
    cnewportal nvarchar(255) NULL,
    cnewpuerta nvarchar(255) NULL,
    cnewvia nvarchar(255) NULL,
    cobdesplazamientos nvarchar(255) NULL,
    cobracompletada bit NULL,
    cobvisado nvarchar(255) NULL,
    codexpediente nvarchar(50) NULL,
    codpos nvarchar(255) NULL,
    codvisado nvarchar(50) NULL,
    cokdescarga bit NULL,
    contratoorigen nvarchar(255) NULL,
    cporcobraporejecutar int NULL,
    cporreferencia nvarchar(255) NULL,
    cregistroentrada nvarchar(255) NULL,
    crutacarpeta nvarchar(255) NULL,
    crutacarpetacloud nvarchar(255) NULL,
    csuplebonificacion nvarchar(255) NULL,
    csuplecit nvarchar(255) NULL,
    csupledigital nvarchar(255) NULL,
    csuplegestioncobro nvarchar(255) NULL,
    cte bit NULL,
    cuotabanco decimal(18,2) NULL,
    cvctp bit NULL,
    delegacion nvarchar(50) NULL,
    diezsrc nvarchar(255) NULL,
    direcejec nvarchar(255) NULL,
    documentacion bit NULL,
    emplazamiento nvarchar(255) NULL,
    estado nvarchar(50) NULL,
    expediente nvarchar(255) NULL,
    fecha1 datetime NULL,
    fecha_ultima_modificacion datetime NULL,
    fechaaltadig datetime NULL,
    fechaanulado datetime NULL,
    fechacertificado datetime NULL,
    fechacontrato datetime NULL,
    fechaenvio datetime NULL,
    fechafin datetime NULL,
    fechamodificacion datetime NULL,
    fechavisado datetime NULL,
    fhonorarios decimal(18,2) NULL,
    honorarios decimal(18,2) NULL,
    honorariospropiedad decimal(18,2) NULL,
    intercolegial bit NULL,
    irpf decimal(18,2) NULL,
    lie bit NULL,
    loe bit NULL,
    mliquidacion nvarchar(255) NULL,
    municipio nvarchar(100) NULL,
    mutualistanumero nvarchar(255) NULL,
    n_registro_csd nvarchar(255) NULL,
    ncontratodig nvarchar(255) NULL,
    norma nvarchar(50) NULL,
    obra nvarchar(255) NULL,
    observaciones nvarchar(max) NULL,
    pagacliente bit NULL,
    pagapromotor bit NULL,
    pemseguridad decimal(18,2) NULL,
    polizam nvarchar(255) NULL,
    presupuesto decimal(18,2) NULL,
    provincia nvarchar(100) NULL,
    refautor nvarchar(255) NULL,
    representante nvarchar(255) NULL,
    representante_cif nvarchar(255) NULL,
    superficie decimal(18,2) NULL,
    texto1 nvarchar(max) NULL,
    tipo nvarchar(50) NULL,
    tipomodificacion int NULL,
    total decimal(18,2) NULL,
    tramitacionexpediente nvarchar(255) NULL,
    tramitacionexpurgen nvarchar(255) NULL,
    usuario nvarchar(50) NULL,
    visado decimal(18,2) NULL,
    visar bit NULL DEFAULT 0,
    viviendas int NULL,
    volumen decimal(18,2) NULL
)
GO

CREATE TABLE contratos_bloqueo (
    ncontratobloqueado int NOT NULL PRIMARY KEY,
    cbcodexpediente nvarchar(255) NULL,
    cbfecha datetime NULL,
    usuario nvarchar(50) NULL
)
GO

CREATE TABLE contratos_cfo (
    cfoid int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    cfoncontrato int NULL,
    cfodenominacion nvarchar(255) NULL,
    cfofechaparcial datetime NULL,
    cfofechavisado datetime NULL,
    cforcr bit NULL,
    cfoporcentaje decimal(18,2) NULL,
    cfonviviendas int NULL,
    cfootros nvarchar(255) NULL
)
GO

CREATE TABLE contratoscolegiados (
    cc_clave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    cantidad decimal(18,2) NULL,
    cc_musaatplus nvarchar(50) NULL,
    cccolegiado int NULL,
    ccfecharenuncia0 datetime NULL,
    ccolegiado1 int NULL,
    ccolegiado2 int NULL,
    ccolegiado3 int NULL,
    ccolegiado4 int NULL,
    ccolegiado5 int NULL,
    cfactagenciapagada nvarchar(255) NULL,
    cfactcolegiopagada nvarchar(255) NULL,
    cformapagodigital nvarchar(255) NULL,
    cncontrato int NULL,
    cnumfactagencia nvarchar(255) NULL,
    cnumfactcolegio nvarchar(255) NULL,
    coberturamusaat nvarchar(255) NULL,
    cporcentaje1 decimal(18,2) NULL,
    cporcentaje2 decimal(18,2) NULL,
    cporcentaje3 decimal(18,2) NULL,
    cporcentaje4 decimal(18,2) NULL,
    cporcentaje5 decimal(18,2) NULL,
    ctablafactagencia nvarchar(255) NULL,
    ctablafactcolegio nvarchar(255) NULL,
    fechacreacion datetime NULL,
    irpf decimal(18,2) NULL,
    iva decimal(18,2) NULL,
    porcentage decimal(18,2) NULL,
    primerplazo nvarchar(255) NULL,
    src nvarchar(255) NULL,
    total decimal(18,2) NULL
)
GO

CREATE TABLE contratosincidencias (
    iclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ifechaincidencia datetime NULL,
    iincidencia1 nvarchar(255) NULL,
    iincidencia2 nvarchar(255) NULL,
    iincidencia3 nvarchar(255) NULL,
    iincidencia4 nvarchar(255) NULL,
    iincidencia5 nvarchar(255) NULL
)
GO

CREATE TABLE contratosincidencias2 (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    cicontrato int NULL,
    ciestado nvarchar(50) NULL,
    cifecha datetime NULL,
    cifechasolucion datetime NULL,
    ciincidencia nvarchar(255) NULL,
    ciresponsable nvarchar(255) NULL
)
GO

CREATE TABLE contratospropietarios (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    cantidad decimal(18,2) NULL,
    ccodpropietario int NULL,
    cncontrato int NULL,
    cp_cantirpf decimal(18,2) NULL,
    cp_colegiado int NULL,
    cp_irpf decimal(18,2) NULL,
    cp_iva decimal(18,2) NULL,
    irpf decimal(18,2) NULL,
    porcentaje decimal(18,2) NULL,
    primerplazo nvarchar(255) NULL
)
GO

CREATE TABLE CRDS_MUSAAT (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    crds decimal(18,4) NULL,
    ip nvarchar(20) NULL
)
GO

CREATE TABLE csi_facturas_emitidas (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    asunto nvarchar(255) NULL,
    base_imp decimal(18,2) NULL,
    fecha datetime NULL,
    id_liquidacion nvarchar(255) NULL,
    id_minuta int NULL,
    id_persona int NULL,
    iva decimal(18,2) NULL,
    n_col nvarchar(255) NULL,
    n_fact nvarchar(255) NULL,
    nif nvarchar(20) NULL,
    pagado bit NULL,
    total decimal(18,2) NULL
)
GO

CREATE TABLE dorteno_registros (
    zur_clave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ccolegiadooficial nvarchar(255) NULL,
    cfo_data nvarchar(255) NULL,
    cfo_per nvarchar(255) NULL,
    cfo_tp nvarchar(255) NULL,
    codexpediente nvarchar(255) NULL,
    codvisado nvarchar(255) NULL,
    cole_nom nvarchar(255) NULL,
    cole_par nvarchar(255) NULL,
    coleg_cz nvarchar(255) NULL,
    coleg_vr nvarchar(255) NULL,
    data_fitxer nvarchar(255) NULL,
    dato nvarchar(255) NULL,
    dni nvarchar(255) NULL,
    obr_adr nvarchar(255) NULL,
    obr_alt nvarchar(255) NULL,
    obr_au nvarchar(255) NULL,
    obr_cat nvarchar(255) NULL,
    obr_col nvarchar(255) NULL,
    obr_cp nvarchar(255) NULL,
    obr_cq nvarchar(255) NULL,
    obr_eg nvarchar(255) NULL,
    obr_llg nvarchar(255) NULL,
    obr_mtg nvarchar(255) NULL,
    obr_ncq nvarchar(255) NULL,
    obr_ne nvarchar(255) NULL,
    obr_nh nvarchar(255) NULL,
    obr_num nvarchar(255) NULL,
    obr_ofi nvarchar(255) NULL,
    obr_pbr nvarchar(255) NULL,
    obr_pem nvarchar(255) NULL,
    obr_pob nvarchar(255) NULL,
    obr_psr nvarchar(255) NULL,
    obr_sa nvarchar(255) NULL,
    obr_sbr nvarchar(255) NULL,
    obr_sg nvarchar(255) NULL,
    obr_sh nvarchar(255) NULL,
    obr_ssr nvarchar(255) NULL,
    obr_st nvarchar(255) NULL,
    obr_td nvarchar(255) NULL,
    obr_ti nvarchar(255) NULL,
    obr_to nvarchar(255) NULL,
    obr_vda nvarchar(255) NULL,
    obr_vol nvarchar(255) NULL,
    observaciones nvarchar(255) NULL,
    prom_adr nvarchar(255) NULL,
    prom_cp nvarchar(255) NULL,
    prom_nif nvarchar(255) NULL,
    prom_nom nvarchar(255) NULL,
    prom_pob nvarchar(255) NULL,
    prom_tip nvarchar(255) NULL,
    ren_data nvarchar(255) NULL,
    ren_per nvarchar(255) NULL,
    sin_data nvarchar(255) NULL,
    syvezo nvarchar(255) NULL,
    vor nvarchar(255) NULL,
    vor_data nvarchar(255) NULL,
    vor_t nvarchar(255) NULL,
    zur_cer nvarchar(255) NULL,
    zur_cob nvarchar(255) NULL,
    zur_codcolegiado int NULL,
    zur_codpropietario int NULL,
    zur_ncontrato int NULL,
    zur_pol nvarchar(255) NULL,
    zur_tram nvarchar(255) NULL
)
GO

CREATE TABLE escuela_universitaria (
    cod_escuela nvarchar(255) NOT NULL PRIMARY KEY,
    codigo nvarchar(50) NULL,
    nombrecodigo nvarchar(255) NULL
)
GO

CREATE TABLE estadistica (
    encontrato int NOT NULL PRIMARY KEY,
    asegura1colegidao nvarchar(255) NULL,
    asegura2colegidao nvarchar(255) NULL,
    asegura3colegidao nvarchar(255) NULL,
    asegurapromotor nvarchar(255) NULL,
    clasepromotor nvarchar(10) NULL,
    controlcalidad nvarchar(255) NULL,
    controlcalidadnoprocede nvarchar(255) NULL,
    destinoprincipal int NULL,
    e_edificioscolindantes bit NULL,
    ecodigobarras nvarchar(255) NULL,
    ecpestadisticaconsejo nvarchar(255) NULL,
    edifbajonplantas nvarchar(255) NULL,
    edifbajosuperficie decimal(18,2) NULL,
    edifentremasunlado bit NULL,
    edifentremedianeras bit NULL,
    edifentremedianerasnoprocede nvarchar(255) NULL,
    edifsobrealtura decimal(18,2) NULL,
    edifsobrenplantas nvarchar(255) NULL,
    edifsobresuperficie decimal(18,2) NULL,
    eduracionobra nvarchar(255) NULL,
    efecha1 datetime NULL,
    efecha2 datetime NULL,
    efecha3 datetime NULL,
    efecha4 datetime NULL,
    efecha5 datetime NULL,
    efecha6 datetime NULL,
    efecha7 datetime NULL,
    efecha8 datetime NULL,
    efecha9 datetime NULL,
    efechaimp1 datetime NULL,
    efechaimp2 datetime NULL,
    efechaimp3 datetime NULL,
    efechaimp4 datetime NULL,
    efechaimp5 datetime NULL,
    efechaimp6 datetime NULL,
    efechaimp7 datetime NULL,
    efechaimp8 datetime NULL,
    efechaimp9 datetime NULL,
    ejecucion nvarchar(255) NULL,
    eobservaciones nvarchar(max) NULL,
    estudiogeotecnico nvarchar(255) NULL,
    estudiogeotecniconoprocede nvarchar(255) NULL,
    etipoconstruccion nvarchar(255) NULL,
    nedificios int NULL,
    nivelcontrol nvarchar(255) NULL,
    nviviendas int NULL,
    proteccionoficial nvarchar(255) NULL,
    ref_catastral nvarchar(50) NULL,
    superdestgaraje decimal(18,2) NULL,
    superdestotrosusos decimal(18,2) NULL,
    superdestvivienda decimal(18,2) NULL,
    supermaterialproyecto decimal(18,2) NULL,
    supertotal decimal(18,2) NULL,
    tipointervencionprofesional nvarchar(255) NULL,
    tipoobra nvarchar(255) NULL,
    usoedificio nvarchar(255) NULL
)
GO

CREATE TABLE FACTLIQUIDACION2015 (
    flclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    flnumfact int NULL,
    flcodcolegiado int NULL,
    flpropietario int NULL,
    flnumcontrato int NULL,
    flfecha datetime NULL,
    flconcepto nvarchar(255) NULL,
    flhonorarios decimal(18,2) NULL,
    flcantidad1 decimal(18,2) NULL,
    flcantidad2 decimal(18,2) NULL,
    flcantidad3 decimal(18,2) NULL,
    flcantidad4 decimal(18,2) NULL,
    flcantidad5 decimal(18,2) NULL,
    flconcepto1 nvarchar(255) NULL,
    flconcepto2 nvarchar(255) NULL,
    flconcepto3 nvarchar(255) NULL,
    flconcepto4 nvarchar(255) NULL,
    flconcepto5 nvarchar(255) NULL,
    flconceptoshonorarios1 nvarchar(255) NULL,
    flconceptoshonorarios2 nvarchar(255) NULL,
    flconceptoshonorarios3 nvarchar(255) NULL,
    flconceptoshonorarios4 nvarchar(255) NULL,
    flconceptoshonorarios5 nvarchar(255) NULL,
    flcantidadhonorarios1 decimal(18,2) NULL,
    flcantidadhonorarios2 decimal(18,2) NULL,
    flcantidadhonorarios3 decimal(18,2) NULL,
    flcantidadhonorarios4 decimal(18,2) NULL,
    flcantidadhonorarios5 decimal(18,2) NULL,
    fliva decimal(18,2) NULL,
    flirpf decimal(18,2) NULL,
    flporcentajeirpf decimal(18,2) NULL,
    flllevairpf bit NULL,
    flformapago nvarchar(255) NULL,
    flcontabilizada bit NULL,
    fldip decimal(18,2) NULL,
    flsrc decimal(18,2) NULL,
    flpcclave int NULL,
    fltramitadoexpediente decimal(18,2) NULL,
    fltransferenciaelectronica bit NULL,
    pendienteremesar bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfact int NULL,
    numcontrato int NULL,
    ccliente int NULL,
    flcuentacontable1 nvarchar(255) NULL,
    flcuentacontable2 nvarchar(255) NULL,
    flcuentacontable3 nvarchar(255) NULL,
    flcuentacontable4 nvarchar(255) NULL,
    flcuentacontable5 nvarchar(255) NULL
)
GO

CREATE TABLE FACTLIQUIDACION2016 (
    flclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    flnumfact int NULL,
    flcodcolegiado int NULL,
    flpropietario int NULL,
    flnumcontrato int NULL,
    flfecha datetime NULL,
    flconcepto nvarchar(255) NULL,
    flhonorarios decimal(18,2) NULL,
    flcantidad1 decimal(18,2) NULL,
    flcantidad2 decimal(18,2) NULL,
    flcantidad3 decimal(18,2) NULL,
    flcantidad4 decimal(18,2) NULL,
    flcantidad5 decimal(18,2) NULL,
    flconcepto1 nvarchar(255) NULL,
    flconcepto2 nvarchar(255) NULL,
    flconcepto3 nvarchar(255) NULL,
    flconcepto4 nvarchar(255) NULL,
    flconcepto5 nvarchar(255) NULL,
    flconceptoshonorarios1 nvarchar(255) NULL,
    flconceptoshonorarios2 nvarchar(255) NULL,
    flconceptoshonorarios3 nvarchar(255) NULL,
    flconceptoshonorarios4 nvarchar(255) NULL,
    flconceptoshonorarios5 nvarchar(255) NULL,
    flcantidadhonorarios1 decimal(18,2) NULL,
    flcantidadhonorarios2 decimal(18,2) NULL,
    flcantidadhonorarios3 decimal(18,2) NULL,
    flcantidadhonorarios4 decimal(18,2) NULL,
    flcantidadhonorarios5 decimal(18,2) NULL,
    fliva decimal(18,2) NULL,
    flirpf decimal(18,2) NULL,
    flporcentajeirpf decimal(18,2) NULL,
    flllevairpf bit NULL,
    flformapago nvarchar(255) NULL,
    flcontabilizada bit NULL,
    fldip decimal(18,2) NULL,
    flsrc decimal(18,2) NULL,
    flpcclave int NULL,
    fltramitadoexpediente decimal(18,2) NULL,
    fltransferenciaelectronica bit NULL,
    pendienteremesar bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfact int NULL,
    numcontrato int NULL,
    ccliente int NULL,
    flcuentacontable1 nvarchar(255) NULL,
    flcuentacontable2 nvarchar(255) NULL,
    flcuentacontable3 nvarchar(255) NULL,
    flcuentacontable4 nvarchar(255) NULL,
    flcuentacontable5 nvarchar(255) NULL
)
GO

CREATE TABLE FACTLIQUIDACION2017 (
    flclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    flnumfact int NULL,
    flcodcolegiado int NULL,
    flpropietario int NULL,
    flnumcontrato int NULL,
    flfecha datetime NULL,
    flconcepto nvarchar(255) NULL,
    flhonorarios decimal(18,2) NULL,
    flcantidad1 decimal(18,2) NULL,
    flcantidad2 decimal(18,2) NULL,
    flcantidad3 decimal(18,2) NULL,
    flcantidad4 decimal(18,2) NULL,
    flcantidad5 decimal(18,2) NULL,
    flconcepto1 nvarchar(255) NULL,
    flconcepto2 nvarchar(255) NULL,
    flconcepto3 nvarchar(255) NULL,
    flconcepto4 nvarchar(255) NULL,
    flconcepto5 nvarchar(255) NULL,
    flconceptoshonorarios1 nvarchar(255) NULL,
    flconceptoshonorarios2 nvarchar(255) NULL,
    flconceptoshonorarios3 nvarchar(255) NULL,
    flconceptoshonorarios4 nvarchar(255) NULL,
    flconceptoshonorarios5 nvarchar(255) NULL,
    flcantidadhonorarios1 decimal(18,2) NULL,
    flcantidadhonorarios2 decimal(18,2) NULL,
    flcantidadhonorarios3 decimal(18,2) NULL,
    flcantidadhonorarios4 decimal(18,2) NULL,
    flcantidadhonorarios5 decimal(18,2) NULL,
    fliva decimal(18,2) NULL,
    flirpf decimal(18,2) NULL,
    flporcentajeirpf decimal(18,2) NULL,
    flllevairpf bit NULL,
    flformapago nvarchar(255) NULL,
    flcontabilizada bit NULL,
    fldip decimal(18,2) NULL,
    flsrc decimal(18,2) NULL,
    flpcclave int NULL,
    fltramitadoexpediente decimal(18,2) NULL,
    fltransferenciaelectronica bit NULL,
    pendienteremesar bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfact int NULL,
    numcontrato int NULL,
    ccliente int NULL,
    flcuentacontable1 nvarchar(255) NULL,
    flcuentacontable2 nvarchar(255) NULL,
    flcuentacontable3 nvarchar(255) NULL,
    flcuentacontable4 nvarchar(255) NULL,
    flcuentacontable5 nvarchar(255) NULL
)
GO

CREATE TABLE FACTLIQUIDACION2018 (
    flclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    flnumfact int NULL,
    flcodcolegiado int NULL,
    flpropietario int NULL,
    flnumcontrato int NULL,
    flfecha datetime NULL,
    flconcepto nvarchar(255) NULL,
    flhonorarios decimal(18,2) NULL,
    flcantidad1 decimal(18,2) NULL,
    flcantidad2 decimal(18,2) NULL,
    flcantidad3 decimal(18,2) NULL,
    flcantidad4 decimal(18,2) NULL,
    flcantidad5 decimal(18,2) NULL,
    flconcepto1 nvarchar(255) NULL,
    flconcepto2 nvarchar(255) NULL,
    flconcepto3 nvarchar(255) NULL,
    flconcepto4 nvarchar(255) NULL,
    flconcepto5 nvarchar(255) NULL,
    flconceptoshonorarios1 nvarchar(255) NULL,
    flconceptoshonorarios2 nvarchar(255) NULL,
    flconceptoshonorarios3 nvarchar(255) NULL,
    flconceptoshonorarios4 nvarchar(255) NULL,
    flconceptoshonorarios5 nvarchar(255) NULL,
    flcantidadhonorarios1 decimal(18,2) NULL,
    flcantidadhonorarios2 decimal(18,2) NULL,
    flcantidadhonorarios3 decimal(18,2) NULL,
    flcantidadhonorarios4 decimal(18,2) NULL,
    flcantidadhonorarios5 decimal(18,2) NULL,
    fliva decimal(18,2) NULL,
    flirpf decimal(18,2) NULL,
    flporcentajeirpf decimal(18,2) NULL,
    flllevairpf bit NULL,
    flformapago nvarchar(255) NULL,
    flcontabilizada bit NULL,
    fldip decimal(18,2) NULL,
    flsrc decimal(18,2) NULL,
    flpcclave int NULL,
    fltramitadoexpediente decimal(18,2) NULL,
    fltransferenciaelectronica bit NULL,
    pendienteremesar bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfact int NULL,
    numcontrato int NULL,
    ccliente int NULL,
    flcuentacontable1 nvarchar(255) NULL,
    flcuentacontable2 nvarchar(255) NULL,
    flcuentacontable3 nvarchar(255) NULL,
    flcuentacontable4 nvarchar(255) NULL,
    flcuentacontable5 nvarchar(255) NULL
)
GO

CREATE TABLE FACTLIQUIDACION2019 (
    flclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    flnumfact int NULL,
    flcodcolegiado int NULL,
    flpropietario int NULL,
    flnumcontrato int NULL,
    flfecha datetime NULL,
    flconcepto nvarchar(255) NULL,
    flhonorarios decimal(18,2) NULL,
    flcantidad1 decimal(18,2) NULL,
    flcantidad2 decimal(18,2) NULL,
    flcantidad3 decimal(18,2) NULL,
    flcantidad4 decimal(18,2) NULL,
    flcantidad5 decimal(18,2) NULL,
    flconcepto1 nvarchar(255) NULL,
    flconcepto2 nvarchar(255) NULL,
    flconcepto3 nvarchar(255) NULL,
    flconcepto4 nvarchar(255) NULL,
    flconcepto5 nvarchar(255) NULL,
    flconceptoshonorarios1 nvarchar(255) NULL,
    flconceptoshonorarios2 nvarchar(255) NULL,
    flconceptoshonorarios3 nvarchar(255) NULL,
    flconceptoshonorarios4 nvarchar(255) NULL,
    flconceptoshonorarios5 nvarchar(255) NULL,
    flcantidadhonorarios1 decimal(18,2) NULL,
    flcantidadhonorarios2 decimal(18,2) NULL,
    flcantidadhonorarios3 decimal(18,2) NULL,
    flcantidadhonorarios4 decimal(18,2) NULL,
    flcantidadhonorarios5 decimal(18,2) NULL,
    fliva decimal(18,2) NULL,
    flirpf decimal(18,2) NULL,
    flporcentajeirpf decimal(18,2) NULL,
    flllevairpf bit NULL,
    flformapago nvarchar(255) NULL,
    flcontabilizada bit NULL,
    fldip decimal(18,2) NULL,
    flsrc decimal(18,2) NULL,
    flpcclave int NULL,
    fltramitadoexpediente decimal(18,2) NULL,
    fltransferenciaelectronica bit NULL,
    pendienteremesar bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfact int NULL,
    numcontrato int NULL,
    ccliente int NULL,
    flcuentacontable1 nvarchar(255) NULL,
    flcuentacontable2 nvarchar(255) NULL,
    flcuentacontable3 nvarchar(255) NULL,
    flcuentacontable4 nvarchar(255) NULL,
    flcuentacontable5 nvarchar(255) NULL
)
GO

CREATE TABLE FACTLIQUIDACION2020 (
    flclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    flnumfact int NULL,
    flcodcolegiado int NULL,
    flpropietario int NULL,
    flnumcontrato int NULL,
    flfecha datetime NULL,
    flconcepto nvarchar(255) NULL,
    flhonorarios decimal(18,2) NULL,
    flcantidad1 decimal(18,2) NULL,
    flcantidad2 decimal(18,2) NULL,
    flcantidad3 decimal(18,2) NULL,
    flcantidad4 decimal(18,2) NULL,
    flcantidad5 decimal(18,2) NULL,
    flconcepto1 nvarchar(255) NULL,
    flconcepto2 nvarchar(255) NULL,
    flconcepto3 nvarchar(255) NULL,
    flconcepto4 nvarchar(255) NULL,
    flconcepto5 nvarchar(255) NULL,
    flconceptoshonorarios1 nvarchar(255) NULL,
    flconceptoshonorarios2 nvarchar(255) NULL,
    flconceptoshonorarios3 nvarchar(255) NULL,
    flconceptoshonorarios4 nvarchar(255) NULL,
    flconceptoshonorarios5 nvarchar(255) NULL,
    flcantidadhonorarios1 decimal(18,2) NULL,
    flcantidadhonorarios2 decimal(18,2) NULL,
    flcantidadhonorarios3 decimal(18,2) NULL,
    flcantidadhonorarios4 decimal(18,2) NULL,
    flcantidadhonorarios5 decimal(18,2) NULL,
    fliva decimal(18,2) NULL,
    flirpf decimal(18,2) NULL,
    flporcentajeirpf decimal(18,2) NULL,
    flllevairpf bit NULL,
    flformapago nvarchar(255) NULL,
    flcontabilizada bit NULL,
    fldip decimal(18,2) NULL,
    flsrc decimal(18,2) NULL,
    flpcclave int NULL,
    fltramitadoexpediente decimal(18,2) NULL,
    fltransferenciaelectronica bit NULL,
    pendienteremesar bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfact int NULL,
    numcontrato int NULL,
    ccliente int NULL,
    flcuentacontable1 nvarchar(255) NULL,
    flcuentacontable2 nvarchar(255) NULL,
    flcuentacontable3 nvarchar(255) NULL,
    flcuentacontable4 nvarchar(255) NULL,
    flcuentacontable5 nvarchar(255) NULL
)
GO

CREATE TABLE FACTLIQUIDACION2021 (
    flclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    flnumfact int NULL,
    flcodcolegiado int NULL,
    flpropietario int NULL,
    flnumcontrato int NULL,
    flfecha datetime NULL,
    flconcepto nvarchar(255) NULL,
    flhonorarios decimal(18,2) NULL,
    flcantidad1 decimal(18,2) NULL,
    flcantidad2 decimal(18,2) NULL,
    flcantidad3 decimal(18,2) NULL,
    flcantidad4 decimal(18,2) NULL,
    flcantidad5 decimal(18,2) NULL,
    flconcepto1 nvarchar(255) NULL,
    flconcepto2 nvarchar(255) NULL,
    flconcepto3 nvarchar(255) NULL,
    flconcepto4 nvarchar(255) NULL,
    flconcepto5 nvarchar(255) NULL,
    flconceptoshonorarios1 nvarchar(255) NULL,
    flconceptoshonorarios2 nvarchar(255) NULL,
    flconceptoshonorarios3 nvarchar(255) NULL,
    flconceptoshonorarios4 nvarchar(255) NULL,
    flconceptoshonorarios5 nvarchar(255) NULL,
    flcantidadhonorarios1 decimal(18,2) NULL,
    flcantidadhonorarios2 decimal(18,2) NULL,
    flcantidadhonorarios3 decimal(18,2) NULL,
    flcantidadhonorarios4 decimal(18,2) NULL,
    flcantidadhonorarios5 decimal(18,2) NULL,
    fliva decimal(18,2) NULL,
    flirpf decimal(18,2) NULL,
    flporcentajeirpf decimal(18,2) NULL,
    flllevairpf bit NULL,
    flformapago nvarchar(255) NULL,
    flcontabilizada bit NULL,
    fldip decimal(18,2) NULL,
    flsrc decimal(18,2) NULL,
    flpcclave int NULL,
    fltramitadoexpediente decimal(18,2) NULL,
    fltransferenciaelectronica bit NULL,
    pendienteremesar bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfact int NULL,
    numcontrato int NULL,
    ccliente int NULL,
    flcuentacontable1 nvarchar(255) NULL,
    flcuentacontable2 nvarchar(255) NULL,
    flcuentacontable3 nvarchar(255) NULL,
    flcuentacontable4 nvarchar(255) NULL,
    flcuentacontable5 nvarchar(255) NULL
)
GO

CREATE TABLE FACTLIQUIDACION2022 (
    flclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    flnumfact int NULL,
    flcodcolegiado int NULL,
    flpropietario int NULL,
    flnumcontrato int NULL,
    flfecha datetime NULL,
    flconcepto nvarchar(255) NULL,
    flhonorarios decimal(18,2) NULL,
    flcantidad1 decimal(18,2) NULL,
    flcantidad2 decimal(18,2) NULL,
    flcantidad3 decimal(18,2) NULL,
    flcantidad4 decimal(18,2) NULL,
    flcantidad5 decimal(18,2) NULL,
    flconcepto1 nvarchar(255) NULL,
    flconcepto2 nvarchar(255) NULL,
    flconcepto3 nvarchar(255) NULL,
    flconcepto4 nvarchar(255) NULL,
    flconcepto5 nvarchar(255) NULL,
    flconceptoshonorarios1 nvarchar(255) NULL,
    flconceptoshonorarios2 nvarchar(255) NULL,
    flconceptoshonorarios3 nvarchar(255) NULL,
    flconceptoshonorarios4 nvarchar(255) NULL,
    flconceptoshonorarios5 nvarchar(255) NULL,
    flcantidadhonorarios1 decimal(18,2) NULL,
    flcantidadhonorarios2 decimal(18,2) NULL,
    flcantidadhonorarios3 decimal(18,2) NULL,
    flcantidadhonorarios4 decimal(18,2) NULL,
    flcantidadhonorarios5 decimal(18,2) NULL,
    fliva decimal(18,2) NULL,
    flirpf decimal(18,2) NULL,
    flporcentajeirpf decimal(18,2) NULL,
    flllevairpf bit NULL,
    flformapago nvarchar(255) NULL,
    flcontabilizada bit NULL,
    fldip decimal(18,2) NULL,
    flsrc decimal(18,2) NULL,
    flpcclave int NULL,
    fltramitadoexpediente decimal(18,2) NULL,
    fltransferenciaelectronica bit NULL,
    pendienteremesar bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfact int NULL,
    numcontrato int NULL,
    ccliente int NULL,
    flcuentacontable1 nvarchar(255) NULL,
    flcuentacontable2 nvarchar(255) NULL,
    flcuentacontable3 nvarchar(255) NULL,
    flcuentacontable4 nvarchar(255) NULL,
    flcuentacontable5 nvarchar(255) NULL
)
GO

CREATE TABLE FACTLIQUIDACION2023 (
    flclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    flnumfact int NULL,
    flcodcolegiado int NULL,
    flpropietario int NULL,
    flnumcontrato int NULL,
    flfecha datetime NULL,
    flconcepto nvarchar(255) NULL,
    flhonorarios decimal(18,2) NULL,
    flcantidad1 decimal(18,2) NULL,
    flcantidad2 decimal(18,2) NULL,
    flcantidad3 decimal(18,2) NULL,
    flcantidad4 decimal(18,2) NULL,
    flcantidad5 decimal(18,2) NULL,
    flconcepto1 nvarchar(255) NULL,
    flconcepto2 nvarchar(255) NULL,
    flconcepto3 nvarchar(255) NULL,
    flconcepto4 nvarchar(255) NULL,
    flconcepto5 nvarchar(255) NULL,
    flconceptoshonorarios1 nvarchar(255) NULL,
    flconceptoshonorarios2 nvarchar(255) NULL,
    flconceptoshonorarios3 nvarchar(255) NULL,
    flconceptoshonorarios4 nvarchar(255) NULL,
    flconceptoshonorarios5 nvarchar(255) NULL,
    flcantidadhonorarios1 decimal(18,2) NULL,
    flcantidadhonorarios2 decimal(18,2) NULL,
    flcantidadhonorarios3 decimal(18,2) NULL,
    flcantidadhonorarios4 decimal(18,2) NULL,
    flcantidadhonorarios5 decimal(18,2) NULL,
    fliva decimal(18,2) NULL,
    flirpf decimal(18,2) NULL,
    flporcentajeirpf decimal(18,2) NULL,
    flllevairpf bit NULL,
    flformapago nvarchar(255) NULL,
    flcontabilizada bit NULL,
    fldip decimal(18,2) NULL,
    flsrc decimal(18,2) NULL,
    flpcclave int NULL,
    fltramitadoexpediente decimal(18,2) NULL,
    fltransferenciaelectronica bit NULL,
    pendienteremesar bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfact int NULL,
    numcontrato int NULL,
    ccliente int NULL,
    flcuentacontable1 nvarchar(255) NULL,
    flcuentacontable2 nvarchar(255) NULL,
    flcuentacontable3 nvarchar(255) NULL,
    flcuentacontable4 nvarchar(255) NULL,
    flcuentacontable5 nvarchar(255) NULL
)
GO

CREATE TABLE FACTLIQUIDACION2024 (
    flclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    flnumfact int NULL,
    flcodcolegiado int NULL,
    flpropietario int NULL,
    flnumcontrato int NULL,
    flfecha datetime NULL,
    flconcepto nvarchar(255) NULL,
    flhonorarios decimal(18,2) NULL,
    flcantidad1 decimal(18,2) NULL,
    flcantidad2 decimal(18,2) NULL,
    flcantidad3 decimal(18,2) NULL,
    flcantidad4 decimal(18,2) NULL,
    flcantidad5 decimal(18,2) NULL,
    flconcepto1 nvarchar(255) NULL,
    flconcepto2 nvarchar(255) NULL,
    flconcepto3 nvarchar(255) NULL,
    flconcepto4 nvarchar(255) NULL,
    flconcepto5 nvarchar(255) NULL,
    flconceptoshonorarios1 nvarchar(255) NULL,
    flconceptoshonorarios2 nvarchar(255) NULL,
    flconceptoshonorarios3 nvarchar(255) NULL,
    flconceptoshonorarios4 nvarchar(255) NULL,
    flconceptoshonorarios5 nvarchar(255) NULL,
    flcantidadhonorarios1 decimal(18,2) NULL,
    flcantidadhonorarios2 decimal(18,2) NULL,
    flcantidadhonorarios3 decimal(18,2) NULL,
    flcantidadhonorarios4 decimal(18,2) NULL,
    flcantidadhonorarios5 decimal(18,2) NULL,
    fliva decimal(18,2) NULL,
    flirpf decimal(18,2) NULL,
    flporcentajeirpf decimal(18,2) NULL,
    flllevairpf bit NULL,
    flformapago nvarchar(255) NULL,
    flcontabilizada bit NULL,
    fldip decimal(18,2) NULL,
    flsrc decimal(18,2) NULL,
    flpcclave int NULL,
    fltramitadoexpediente decimal(18,2) NULL,
    fltransferenciaelectronica bit NULL,
    pendienteremesar bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfact int NULL,
    numcontrato int NULL,
    ccliente int NULL,
    flcuentacontable1 nvarchar(255) NULL,
    flcuentacontable2 nvarchar(255) NULL,
    flcuentacontable3 nvarchar(255) NULL,
    flcuentacontable4 nvarchar(255) NULL,
    flcuentacontable5 nvarchar(255) NULL
)
GO

CREATE TABLE FACTLIQUIDACION2025 (
    flclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    flnumfact int NULL,
    flcodcolegiado int NULL,
    flpropietario int NULL,
    flnumcontrato int NULL,
    flfecha datetime NULL,
    flconcepto nvarchar(255) NULL,
    flhonorarios decimal(18,2) NULL,
    flcantidad1 decimal(18,2) NULL,
    flcantidad2 decimal(18,2) NULL,
    flcantidad3 decimal(18,2) NULL,
    flcantidad4 decimal(18,2) NULL,
    flcantidad5 decimal(18,2) NULL,
    flconcepto1 nvarchar(255) NULL,
    flconcepto2 nvarchar(255) NULL,
    flconcepto3 nvarchar(255) NULL,
    flconcepto4 nvarchar(255) NULL,
    flconcepto5 nvarchar(255) NULL,
    flconceptoshonorarios1 nvarchar(255) NULL,
    flconceptoshonorarios2 nvarchar(255) NULL,
    flconceptoshonorarios3 nvarchar(255) NULL,
    flconceptoshonorarios4 nvarchar(255) NULL,
    flconceptoshonorarios5 nvarchar(255) NULL,
    flcantidadhonorarios1 decimal(18,2) NULL,
    flcantidadhonorarios2 decimal(18,2) NULL,
    flcantidadhonorarios3 decimal(18,2) NULL,
    flcantidadhonorarios4 decimal(18,2) NULL,
    flcantidadhonorarios5 decimal(18,2) NULL,
    fliva decimal(18,2) NULL,
    flirpf decimal(18,2) NULL,
    flporcentajeirpf decimal(18,2) NULL,
    flllevairpf bit NULL,
    flformapago nvarchar(255) NULL,
    flcontabilizada bit NULL,
    fldip decimal(18,2) NULL,
    flsrc decimal(18,2) NULL,
    flpcclave int NULL,
    fltramitadoexpediente decimal(18,2) NULL,
    fltransferenciaelectronica bit NULL,
    pendienteremesar bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfact int NULL,
    numcontrato int NULL,
    ccliente int NULL,
    flcuentacontable1 nvarchar(255) NULL,
    flcuentacontable2 nvarchar(255) NULL,
    flcuentacontable3 nvarchar(255) NULL,
    flcuentacontable4 nvarchar(255) NULL,
    flcuentacontable5 nvarchar(255) NULL
)
GO

CREATE TABLE FACTLIQUIDACION2026 (
    flclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    flnumfact int NULL,
    flcodcolegiado int NULL,
    flpropietario int NULL,
    flnumcontrato int NULL,
    flfecha datetime NULL,
    flconcepto nvarchar(255) NULL,
    flhonorarios decimal(18,2) NULL,
    flcantidad1 decimal(18,2) NULL,
    flcantidad2 decimal(18,2) NULL,
    flcantidad3 decimal(18,2) NULL,
    flcantidad4 decimal(18,2) NULL,
    flcantidad5 decimal(18,2) NULL,
    flconcepto1 nvarchar(255) NULL,
    flconcepto2 nvarchar(255) NULL,
    flconcepto3 nvarchar(255) NULL,
    flconcepto4 nvarchar(255) NULL,
    flconcepto5 nvarchar(255) NULL,
    flconceptoshonorarios1 nvarchar(255) NULL,
    flconceptoshonorarios2 nvarchar(255) NULL,
    flconceptoshonorarios3 nvarchar(255) NULL,
    flconceptoshonorarios4 nvarchar(255) NULL,
    flconceptoshonorarios5 nvarchar(255) NULL,
    flcantidadhonorarios1 decimal(18,2) NULL,
    flcantidadhonorarios2 decimal(18,2) NULL,
    flcantidadhonorarios3 decimal(18,2) NULL,
    flcantidadhonorarios4 decimal(18,2) NULL,
    flcantidadhonorarios5 decimal(18,2) NULL,
    fliva decimal(18,2) NULL,
    flirpf decimal(18,2) NULL,
    flporcentajeirpf decimal(18,2) NULL,
    flllevairpf bit NULL,
    flformapago nvarchar(255) NULL,
    flcontabilizada bit NULL,
    fldip decimal(18,2) NULL,
    flsrc decimal(18,2) NULL,
    flpcclave int NULL,
    fltramitadoexpediente decimal(18,2) NULL,
    fltransferenciaelectronica bit NULL,
    pendienteremesar bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfact int NULL,
    numcontrato int NULL,
    ccliente int NULL,
    flcuentacontable1 nvarchar(255) NULL,
    flcuentacontable2 nvarchar(255) NULL,
    flcuentacontable3 nvarchar(255) NULL,
    flcuentacontable4 nvarchar(255) NULL,
    flcuentacontable5 nvarchar(255) NULL
)
GO

CREATE TABLE FACTMUSAAT2015 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTMUSAAT2016 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTMUSAAT2017 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTMUSAAT2018 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTMUSAAT2019 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTMUSAAT2020 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTMUSAAT2021 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTMUSAAT2022 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTMUSAAT2023 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTMUSAAT2024 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTMUSAAT2025 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTMUSAAT2026 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTMUSAATABONOS2015 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTMUSAATABONOS2016 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTMUSAATABONOS2017 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTMUSAATABONOS2018 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTMUSAATABONOS2019 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTMUSAATABONOS2020 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTMUSAATABONOS2021 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTMUSAATABONOS2022 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTMUSAATABONOS2023 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTMUSAATABONOS2024 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTMUSAATABONOS2025 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTMUSAATABONOS2026 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVARIOSCUOTA2015 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVARIOSCUOTA2016 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVARIOSCUOTA2017 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVARIOSCUOTA2018 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVARIOSCUOTA2019 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVARIOSCUOTA2020 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVARIOSCUOTA2021 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVARIOSCUOTA2022 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVARIOSCUOTA2023 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVARIOSCUOTA2024 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVARIOSCUOTA2025 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVARIOSCUOTA2026 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

-- Membership-fee invoices of the bulk run (Facturas_Cuotas_Colegiales): one table a year, RENSARO + year.
CREATE TABLE RENSARO2026 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVARIOSCUOTAABONOS2015 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVARIOSCUOTAABONOS2016 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVARIOSCUOTAABONOS2017 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVARIOSCUOTAABONOS2018 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVARIOSCUOTAABONOS2019 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVARIOSCUOTAABONOS2020 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVARIOSCUOTAABONOS2021 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVARIOSCUOTAABONOS2022 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVARIOSCUOTAABONOS2023 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVARIOSCUOTAABONOS2024 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVARIOSCUOTAABONOS2025 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVARIOSCUOTAABONOS2026 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVISADOSPROPIETARIOS2015 (
    fvpclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    fvcclave int NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVISADOSPROPIETARIOS2016 (
    fvpclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    fvcclave int NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVISADOSPROPIETARIOS2017 (
    fvpclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    fvcclave int NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVISADOSPROPIETARIOS2018 (
    fvpclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    fvcclave int NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVISADOSPROPIETARIOS2019 (
    fvpclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    fvcclave int NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVISADOSPROPIETARIOS2020 (
    fvpclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    fvcclave int NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVISADOSPROPIETARIOS2021 (
    fvpclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    fvcclave int NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVISADOSPROPIETARIOS2022 (
    fvpclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    fvcclave int NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVISADOSPROPIETARIOS2023 (
    fvpclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    fvcclave int NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVISADOSPROPIETARIOS2024 (
    fvpclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    fvcclave int NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVISADOSPROPIETARIOS2025 (
    fvpclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    fvcclave int NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FACTVISADOSPROPIETARIOS2026 (
    fvpclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    fvcclave int NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE fases_minutas (
    id_fase int NOT NULL PRIMARY KEY,
    base_honos decimal(18,2) NULL,
    concepto_honos nvarchar(255) NULL,
    f_reclamacion datetime NULL,
    forma_pago nvarchar(255) NULL,
    id_colegiado int NULL,
    id_minuta int NULL,
    iva_honos decimal(18,2) NULL,
    pendiente bit NULL,
    total_aviso decimal(18,2) NULL
)
GO

CREATE TABLE form_cursos (
    cod_curso int NOT NULL PRIMARY KEY,
    [DESCRIPCIÓN] nvarchar(max) NULL,
    [INDICE PROGRAMA] nvarchar(max) NULL,
    [FECHA INICIO] datetime NULL,
    [FECHA LIMITE INSCRIPCIÓN] datetime NULL,
    [NUMERO DE ALUMNOS] int NULL,
    [Nº ALUMNOS FINALES] int NULL,
    areatematica nvarchar(255) NULL,
    asistenciamin nvarchar(255) NULL,
    colegioorganizador nvarchar(255) NULL,
    estado nvarchar(50) NULL,
    fechacreacion datetime NULL,
    fechafinal datetime NULL,
    nummaxalumnos int NULL,
    numminalumnos int NULL,
    calendario nvarchar(255) NULL,
    codcsv nvarchar(50) NULL,
    completo bit NULL,
    [duración] nvarchar(255) NULL,
    horario nvarchar(255) NULL,
    lugarimparticion nvarchar(255) NULL,
    modalidad nvarchar(255) NULL,
    nombre nvarchar(255) NULL,
    objetivos nvarchar(255) NULL,
    [precio colegiado] decimal(18,2) NULL,
    [precio no colegiado] decimal(18,2) NULL,
    preciootros decimal(18,2) NULL,
    requisitos nvarchar(255) NULL,
    sesionvideoconf nvarchar(255) NULL,
    tipoactividad nvarchar(255) NULL,
    tipoinscripcion nvarchar(255) NULL
)
GO

CREATE TABLE form_inscripciones (
    [num inscripcion] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    asistenciamin bit NULL,
    calendario nvarchar(255) NULL,
    calificacion nvarchar(255) NULL,
    [cod curso] int NULL,
    cod_curso int NULL,
    colegioorganizador nvarchar(255) NULL,
    confirmado bit NULL,
    diploma bit NULL,
    estado nvarchar(50) NULL,
    fechacreacion datetime NULL,
    fechafinal datetime NULL,
    fechainicio datetime NULL,
    fechainscripcion datetime NULL,
    [forma de pago] nvarchar(255) NULL,
    iccliente int NULL,
    iccolegiado int NULL,
    nummaxalumnos nvarchar(255) NULL,
    numminalumnos nvarchar(255) NULL,
    pagado bit NULL,
    [¿certificar?] bit NULL
)
GO

CREATE TABLE form_movimientos (
    clave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    mov_denominacion nvarchar(255) NULL,
    mov_descripcion nvarchar(max) NULL,
    mov_fecha datetime NULL,
    mov_ncurso int NULL
)
GO

CREATE TABLE form_ponentes (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ccurso int NULL,
    cponente nvarchar(255) NULL
)
GO

CREATE TABLE FUNDACIOND2026 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE FUNDACIONDR2026 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE G_MUSAAT (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    primas decimal(18,2) NULL
)
GO

CREATE TABLE generica (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    fecha1 datetime NULL,
    texto1 nvarchar(255) NULL,
    texto2 nvarchar(255) NULL,
    texto3 nvarchar(255) NULL,
    texto4 nvarchar(255) NULL,
    texto5 nvarchar(255) NULL,
    texto6 nvarchar(255) NULL,
    texto7 nvarchar(255) NULL,
    texto8 nvarchar(255) NULL,
    texto9 nvarchar(255) NULL,
    texto10 nvarchar(255) NULL,
    numerico1 float NULL,
    numerico2 float NULL,
    numerico3 float NULL,
    numintger1 int NULL
)
GO

CREATE TABLE histomovimientocolegiados (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    hmcacreditados int NULL,
    hmcaltasnoresidentes int NULL,
    hmcaltasresidentes int NULL,
    hmcanyo int NULL,
    hmcbajasnoresidentes int NULL,
    hmcbajasresidentes int NULL,
    hmcconmusaat int NULL,
    hmcconpremaat int NULL,
    hmcg2000 int NULL,
    hmcgbasico int NULL,
    hmcmes int NULL,
    hmcnoresidentes int NULL,
    hmcococ int NULL,
    hmcresidentes int NULL,
    hmcsincuota decimal(18,2) NULL,
    hmcsinmusaat int NULL,
    hmcsinpremaat int NULL,
    hmcsociedades int NULL,
    hmcsociedadesconmusaat int NULL
)
GO

CREATE TABLE historicosms (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    agente nvarchar(255) NULL,
    cod nvarchar(255) NULL,
    estado nvarchar(50) NULL,
    fecha datetime NULL,
    mensaje nvarchar(max) NULL,
    movil nvarchar(50) NULL,
    nombre nvarchar(255) NULL
)
GO

CREATE TABLE KA_MUSAAT (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ka decimal(18,4) NULL,
    superficie decimal(18,2) NULL
)
GO

CREATE TABLE KB_MUSAAT (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    kb decimal(18,4) NULL,
    pem decimal(18,2) NULL
)
GO

CREATE TABLE KRDS_MUSAAT (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    krds decimal(18,4) NULL,
    pem decimal(18,2) NULL
)
GO

CREATE TABLE libroincidencias (
    licodigo int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    li_apellidos nvarchar(255) NULL,
    li_ccolegiadooficial nvarchar(255) NULL,
    li_nombre nvarchar(255) NULL,
    li_opt_nproyecto nvarchar(255) NULL,
    liautor nvarchar(255) NULL,
    licodexpediente nvarchar(255) NULL,
    licontratista nvarchar(255) NULL,
    licontrato nvarchar(255) NULL,
    licoordinador nvarchar(255) NULL,
    licoordinadorproyecto nvarchar(255) NULL,
    lidireccion nvarchar(255) NULL,
    lidirectorejecucionmaterial nvarchar(255) NULL,
    lidirectorobra nvarchar(255) NULL,
    lifecha datetime NULL,
    linumero int NULL,
    liobra nvarchar(255) NULL,
    lipromotor nvarchar(255) NULL,
    liproyectista nvarchar(255) NULL,
    numlibro nvarchar(255) NULL,
    numpagina1 nvarchar(255) NULL,
    numpagina2 nvarchar(255) NULL
)
GO

CREATE TABLE libroordenes (
    locodigo int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    lo_apellidos nvarchar(255) NULL,
    lo_ccolegiadooficial nvarchar(255) NULL,
    lo_dni nvarchar(255) NULL,
    lo_ncontratodigital nvarchar(255) NULL,
    lo_nombre nvarchar(255) NULL,
    lo_opt_nproyecto nvarchar(255) NULL,
    locolaborador nvarchar(255) NULL,
    locontratista nvarchar(255) NULL,
    locontrato nvarchar(255) NULL,
    locoordinador nvarchar(255) NULL,
    lodelegado nvarchar(255) NULL,
    lodireccion nvarchar(255) NULL,
    lodirectorobra nvarchar(255) NULL,
    lofecha datetime NULL,
    lonumero int NULL,
    loobra nvarchar(255) NULL,
    lopromotor nvarchar(255) NULL,
    loresponsable nvarchar(255) NULL,
    numlibro nvarchar(255) NULL,
    numpagina1 nvarchar(255) NULL,
    numpagina2 nvarchar(255) NULL
)
GO

CREATE TABLE listaincidencias (
    liclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    liincidencia nvarchar(255) NULL
)
GO

CREATE TABLE log_numvisados (
    fecha datetime NOT NULL PRIMARY KEY,
    contador int NULL
)
GO

CREATE TABLE logs (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    fecha datetime NULL DEFAULT GETDATE(),
    incidencia nvarchar(255) NULL,
    mensaje nvarchar(max) NULL,
    origen nvarchar(255) NULL,
    usuario nvarchar(50) NULL,
    version nvarchar(255) NULL
)
GO

CREATE TABLE minoraciones (
    codigo nvarchar(50) NOT NULL PRIMARY KEY,
    provincia nvarchar(100) NULL
)
GO

CREATE TABLE musaat_codigos_zona (
    mcp nvarchar(10) NOT NULL PRIMARY KEY,
    mcodigozona nvarchar(255) NULL
)
GO

CREATE TABLE musaat_historico (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    colegiado int NULL,
    fecha_creado datetime NULL,
    c_post_p nvarchar(255) NULL,
    cod_post nvarchar(255) NULL,
    coef_per nvarchar(255) NULL,
    colindan nvarchar(255) NULL,
    contrato nvarchar(255) NULL,
    cp_promo nvarchar(255) NULL,
    d_cond nvarchar(255) NULL,
    dap nvarchar(255) NULL,
    dir_promo nvarchar(255) NULL,
    domic_p nvarchar(255) NULL,
    durac_obra nvarchar(255) NULL,
    emplazam nvarchar(255) NULL,
    f_calcul nvarchar(255) NULL,
    f_extorno nvarchar(255) NULL,
    f_fin_obra nvarchar(255) NULL,
    f_renuncia nvarchar(255) NULL,
    f_visado_reg nvarchar(255) NULL,
    garantia nvarchar(255) NULL,
    int_forz nvarchar(255) NULL,
    libre nvarchar(255) NULL,
    loc_promo nvarchar(255) NULL,
    m_liquid nvarchar(255) NULL,
    mediador nvarchar(255) NULL,
    moneda nvarchar(255) NULL,
    musaat nvarchar(255) NULL,
    musaat_anula nvarchar(255) NULL,
    musaat_cfo nvarchar(255) NULL,
    musaat_fact nvarchar(255) NULL,
    musaat_modifi nvarchar(255) NULL,
    n_visado_reg nvarchar(255) NULL,
    nif_aseg nvarchar(255) NULL,
    nif_p nvarchar(255) NULL,
    nif_promo nvarchar(255) NULL,
    nom_apel nvarchar(255) NULL,
    nom_p nvarchar(255) NULL,
    nom_promo nvarchar(255) NULL,
    num_mut nvarchar(255) NULL,
    num_pol nvarchar(255) NULL,
    num_viv nvarchar(255) NULL,
    obra_com nvarchar(255) NULL,
    obra_ofi nvarchar(255) NULL,
    observac nvarchar(255) NULL,
    pem nvarchar(255) NULL,
    pl_b_ras nvarchar(255) NULL,
    pl_s_ras nvarchar(255) NULL,
    porcent nvarchar(255) NULL,
    prefijo nvarchar(255) NULL,
    prima_t nvarchar(255) NULL,
    prov_promo nvarchar(255) NULL,
    segurid nvarchar(255) NULL,
    su_b_ras nvarchar(255) NULL,
    su_s_ras nvarchar(255) NULL,
    superfic nvarchar(255) NULL,
    t_interv nvarchar(255) NULL,
    t_obra nvarchar(255) NULL,
    t_visado_reg nvarchar(255) NULL,
    tipo_cons nvarchar(255) NULL,
    visareg_ant nvarchar(255) NULL,
    volumen nvarchar(255) NULL,
    zona nvarchar(255) NULL
)
GO

CREATE TABLE musaat_historico_mensual (
    clave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ccolegiado int NULL,
    ccolegiadooficial nvarchar(20) NULL,
    fcliente nvarchar(255) NULL,
    fecha datetime NULL,
    fecha_creado datetime NULL,
    fecha_extorno datetime NULL,
    generada bit NULL,
    importe decimal(18,2) NULL,
    musaat_anula bit NULL,
    musaat_fact bit NULL,
    musaat_modifi bit NULL,
    ncontrato int NULL,
    nom_apel nvarchar(255) NULL,
    obra_oficial nvarchar(255) NULL,
    porcetage nvarchar(255) NULL,
    t_visado_reg nvarchar(255) NULL
)
GO

CREATE TABLE MUSAATAS2026 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE MUSAATASR2026 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE MUSAATEE2026 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE MUSAATER2026 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE MUSAATGG2026 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE MUSAATGR2026 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE MUSAATPP2026 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE MUSAATPR2026 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE MUSAATSS2026 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE MUSAATZR2026 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE MUSAATZZ2026 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE Normas (
    norma nvarchar(50) NOT NULL PRIMARY KEY,
    descripcion nvarchar(max) NULL,
    grupo nvarchar(50) NULL,
    tarifa decimal(18,2) NULL,
    tarifaregistro decimal(18,2) NULL,
    tarifavisado decimal(18,2) NULL,
    hijo0 nvarchar(1) NULL,
    hijo1 nvarchar(1) NULL,
    hijo2 nvarchar(1) NULL,
    dependiente nvarchar(50) NULL
)
GO

CREATE TABLE Normas2016 (
    norma nvarchar(50) NOT NULL PRIMARY KEY,
    descripcion nvarchar(max) NULL,
    grupo nvarchar(50) NULL,
    tarifa decimal(18,2) NULL,
    tarifaregistro decimal(18,2) NULL,
    tarifavisado decimal(18,2) NULL
)
GO

CREATE TABLE Normas2017 (
    norma nvarchar(50) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE Normas2019 (
    norma nvarchar(50) NOT NULL PRIMARY KEY,
    descripcion nvarchar(max) NULL,
    grupo nvarchar(50) NULL,
    tarifa decimal(18,2) NULL,
    tarifaregistro decimal(18,2) NULL,
    tarifavisado decimal(18,2) NULL
)
GO

CREATE TABLE Normas2024 (
    norma nvarchar(50) NOT NULL PRIMARY KEY,
    descripcion nvarchar(max) NULL,
    grupo nvarchar(50) NULL,
    tarifa decimal(18,2) NULL,
    tarifaregistro decimal(18,2) NULL,
    tarifavisado decimal(18,2) NULL
)
GO

CREATE TABLE Normas2026 (
    norma nvarchar(50) NOT NULL PRIMARY KEY,
    descripcion nvarchar(max) NULL,
    grupo nvarchar(50) NULL,
    tarifa decimal(18,2) NULL,
    tarifaregistro decimal(18,2) NULL,
    tarifavisado decimal(18,2) NULL
)
GO

CREATE TABLE premaatapuntes (
    paclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    acreditado nvarchar(50) NULL,
    casalariado nvarchar(255) NULL,
    ccabonos nvarchar(50) NULL,
    cccargos nvarchar(50) NULL,
    ccolegiado int NULL,
    ccolegiadooficial nvarchar(20) NULL,
    cdemarcacion nvarchar(255) NULL,
    cescuelauniversitaria nvarchar(255) NULL,
    cfechaprimeracolegiacion datetime NULL,
    cfuncionario nvarchar(255) NULL,
    claveseguridadsocial nvarchar(255) NULL,
    cliberal nvarchar(255) NULL,
    complementog1 nvarchar(255) NULL,
    conmusat bit NULL,
    cotros nvarchar(255) NULL,
    cp nvarchar(10) NULL,
    cprimeracolegiacion nvarchar(255) NULL,
    ctipopoliza nvarchar(50) NULL,
    direccion nvarchar(255) NULL,
    dni nvarchar(20) NULL,
    [e-mail] nvarchar(255) NULL,
    facebook nvarchar(255) NULL,
    fax nvarchar(50) NULL,
    fecha_emision datetime NULL,
    fechaaltamutua1 datetime NULL,
    fechaaltamutua2 datetime NULL,
    fechabaja datetime NULL,
    fechacolegiado datetime NULL,
    fechamutualpas1 datetime NULL,
    fechamutualpas2 datetime NULL,
    fechanacimiento datetime NULL,
    fechaterminocarrera datetime NULL,
    grupo nvarchar(50) NULL,
    importe decimal(18,2) NULL,
    importecobertura decimal(18,2) NULL,
    libre nvarchar(255) NULL,
    linkedin nvarchar(255) NULL,
    mes int NULL,
    movil nvarchar(50) NULL,
    musaatplus nvarchar(50) NULL,
    naturalezajuridica nvarchar(255) NULL,
    nmusaat nvarchar(50) NULL,
    nombre nvarchar(255) NULL,
    npoliza nvarchar(50) NULL,
    npremaat nvarchar(255) NULL,
    numconsejo nvarchar(255) NULL,
    oficina nvarchar(255) NULL,
    paginaweb nvarchar(255) NULL,
    particular nvarchar(255) NULL,
    poblacion nvarchar(100) NULL,
    procedencia nvarchar(255) NULL,
    provincia nvarchar(100) NULL,
    referencia_premaat nvarchar(255) NULL,
    responsabilidadcivil decimal(18,2) NULL,
    situacion nvarchar(50) NULL,
    src1 bit NULL,
    src2 bit NULL,
    twitter nvarchar(255) NULL
)
GO

CREATE TABLE PROFORMA2026 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE propietarios (
    codpropietario int NOT NULL PRIMARY KEY,
    cif nvarchar(20) NULL,
    cif_representante nvarchar(255) NULL,
    cp nvarchar(10) NULL,
    direccion nvarchar(255) NULL,
    email nvarchar(255) NULL,
    fax nvarchar(50) NULL,
    municipio nvarchar(100) NULL,
    nombre nvarchar(255) NULL,
    nombre_representante nvarchar(255) NULL,
    provincia nvarchar(100) NULL,
    telefono nvarchar(50) NULL
)
GO

CREATE TABLE pueblos (
    clave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ayuntamiento nvarchar(100) NULL,
    codigo_municipio nvarchar(20) NULL,
    codigo_provincia nvarchar(10) NULL,
    cp nvarchar(10) NULL,
    municipio nvarchar(100) NULL,
    poblacion nvarchar(100) NULL,
    provincia nvarchar(100) NULL
)
GO

CREATE TABLE RECIBOS_COLEGIO2026 (
    fvcclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numfact int NULL,
    codcolegiado int NULL,
    concepto nvarchar(255) NULL,
    importe decimal(18,2) NULL,
    fecha datetime NULL,
    remesaelectronica bit NULL,
    iva decimal(18,2) NULL,
    pagado bit NULL,
    numcontrato int NULL,
    irpf decimal(18,2) NULL,
    irpf_vi decimal(18,2) NULL,
    fvcformapago nvarchar(100) NULL,
    fvccliente int NULL,
    fvcabono bit NULL,
    fvccuentacontable nvarchar(50) NULL,
    fvcnorma nvarchar(50) NULL,
    fvcrectificada int NULL,
    fvcsubcuenta nvarchar(50) NULL,
    fvccontabilizada bit NULL,
    fvcdirectaconmusaat bit NULL,
    fvcpcclave int NULL,
    departamento nvarchar(50) NULL,
    proyecto nvarchar(255) NULL,
    incluir347 bit NULL,
    refcontabilidad nvarchar(255) NULL,
    numfactcompleto nvarchar(255) NULL,
    noremesar bit NULL,
    total decimal(18,2) NULL,
    codpropietario int NULL,
    fvpclave int NULL,
    fvpcontabilizada bit NULL,
    fvpformapago nvarchar(255) NULL,
    liq_num int NULL,
    liq_tabla nvarchar(100) NULL
)
GO

CREATE TABLE registro_entradas (
    renumeroentrada nvarchar(255) NULL,
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ccodigocsv nvarchar(50) NULL,
    entrada nvarchar(255) NULL,
    reccliente int NULL,
    reccolegiado int NULL,
    reccolegiadooficial nvarchar(255) NULL,
    recodexpediente nvarchar(255) NULL,
    reconceptoasunto nvarchar(255) NULL,
    redepartamento nvarchar(255) NULL,
    redocumento nvarchar(255) NULL,
    refechaentrada datetime NULL,
    rencontrato int NULL,
    reorigen nvarchar(255) NULL,
    reruta nvarchar(255) NULL
)
GO

CREATE TABLE registro_entradas_agencia (
    renumeroentrada nvarchar(255) NULL,
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    agencia nvarchar(255) NULL,
    ccodigocsv nvarchar(50) NULL,
    entrada nvarchar(255) NULL,
    reccliente int NULL,
    reccolegiado int NULL,
    reccolegiadooficial nvarchar(255) NULL,
    recodexpediente nvarchar(255) NULL,
    reconceptoasunto nvarchar(255) NULL,
    redepartamento nvarchar(255) NULL,
    redocumento nvarchar(255) NULL,
    refechaentrada datetime NULL,
    reorigen nvarchar(255) NULL,
    reruta nvarchar(255) NULL
)
GO

CREATE TABLE registro_entradas_fundacion (
    rnumero nvarchar(255) NULL,
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ccodigocsv nvarchar(50) NULL,
    entrada nvarchar(255) NULL,
    fundacion nvarchar(255) NULL,
    rccliente int NULL,
    rccolegiadooficial nvarchar(255) NULL,
    rcodexpediente nvarchar(255) NULL,
    rconceptoasunto nvarchar(255) NULL,
    rdepartamento nvarchar(255) NULL,
    rdocumento nvarchar(255) NULL,
    rfecha datetime NULL,
    rorigendestinatario nvarchar(255) NULL,
    rruta nvarchar(255) NULL
)
GO

CREATE TABLE registro_salidas (
    rsnumerosalida nvarchar(255) NULL,
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ccodigocsv nvarchar(50) NULL,
    rsccliente int NULL,
    rsccolegiadooficial nvarchar(255) NULL,
    rscodexpediente nvarchar(255) NULL,
    rsconceptoasunto nvarchar(255) NULL,
    rsdepartamento nvarchar(255) NULL,
    rsdestinatario nvarchar(255) NULL,
    rsdocumento nvarchar(255) NULL,
    rsfechasalida datetime NULL,
    rsncontrato int NULL,
    rsruta nvarchar(255) NULL,
    salida nvarchar(255) NULL
)
GO

CREATE TABLE registro_salidas_agencia (
    rsnumerosalida nvarchar(255) NULL,
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    agencia nvarchar(255) NULL,
    ccodigocsv nvarchar(50) NULL,
    rsccliente int NULL,
    rsccolegiadooficial nvarchar(255) NULL,
    rscodexpediente nvarchar(255) NULL,
    rsconceptoasunto nvarchar(255) NULL,
    rsdepartamento nvarchar(255) NULL,
    rsdestinatario nvarchar(255) NULL,
    rsdocumento nvarchar(255) NULL,
    rsfechasalida datetime NULL,
    rsruta nvarchar(255) NULL,
    salida nvarchar(255) NULL
)
GO

CREATE TABLE registro_salidas_fundacion (
    rnumero nvarchar(255) NULL,
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ccodigocsv nvarchar(50) NULL,
    fundacion nvarchar(255) NULL,
    rccliente int NULL,
    rccolegiadooficial nvarchar(255) NULL,
    rcodexpediente nvarchar(255) NULL,
    rconceptoasunto nvarchar(255) NULL,
    rdepartamento nvarchar(255) NULL,
    rdocumento nvarchar(255) NULL,
    rfecha datetime NULL,
    rorigendestinatario nvarchar(255) NULL,
    rruta nvarchar(255) NULL,
    salida nvarchar(255) NULL
)
GO

CREATE TABLE remesas (
    rclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    abono bit NULL,
    anulado bit NULL,
    delegacion nvarchar(50) NULL,
    rbanco nvarchar(255) NULL,
    rcctransferencia nvarchar(255) NULL,
    rclavefactura int NULL,
    rcliente int NULL,
    rcobrocontabilizado bit NULL,
    rconcepto1 nvarchar(255) NULL,
    rconcepto2 nvarchar(255) NULL,
    rconcepto3 nvarchar(255) NULL,
    rconcepto4 nvarchar(255) NULL,
    rconcepto5 nvarchar(255) NULL,
    rconceptos int NULL DEFAULT 0,
    rcontabilizar bit NULL,
    rcontabilizardevolucion bit NULL,
    rcuentacontablebanco nvarchar(255) NULL,
    rcuentasalida nvarchar(255) NULL,
    rdevolucion nvarchar(255) NULL,
    rdevolucionpendiente bit NULL,
    rfechacobrocontabilizado datetime NULL,
    rfechacreacion datetime NULL,
    rfechadevolucion datetime NULL,
    rfechapago datetime NULL,
    rformapago nvarchar(100) NULL,
    rimporte decimal(18,2) NULL,
    rlinea nvarchar(100) NULL,
    rnum_vencimiento int NULL,
    rnumremesa int NULL,
    rnumremesadevolucion int NULL,
    rorigen int NULL,
    rorigenoficial nvarchar(255) NULL,
    rpagado bit NULL,
    rpendiente bit NULL,
    rremesaelectronica bit NULL,
    rtipoorigen nvarchar(255) NULL
)
GO

CREATE TABLE sabana_musaat (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ccolegiado int NULL,
    ccolegiadooficial nvarchar(20) NULL,
    fechacreado datetime NULL,
    fechaplazo datetime NULL,
    nmusaat nvarchar(50) NULL,
    nombre nvarchar(255) NULL,
    npoliza1 nvarchar(255) NULL,
    npoliza2 nvarchar(255) NULL,
    nreferencia nvarchar(255) NULL,
    tipopoliza nvarchar(255) NULL,
    valor decimal(18,2) NULL
)
GO

CREATE TABLE salidascaja (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    scconcepto nvarchar(255) NULL,
    scdelegacion nvarchar(255) NULL,
    scentidad nvarchar(255) NULL,
    scfecha datetime NULL,
    scimporte decimal(18,2) NULL
)
GO

CREATE TABLE sociedadcolegiados (
    codsociedad int NOT NULL,
    codcolegiado int NOT NULL,
    participacion decimal(18,2) NULL,
    PRIMARY KEY (codsociedad, codcolegiado)
)
GO

CREATE TABLE tiposclasepromotor (
    idtiposclasepromotor nvarchar(10) NOT NULL PRIMARY KEY,
    clase nvarchar(255) NULL,
    descripcion nvarchar(max) NULL
)
GO

CREATE TABLE tiposdestino (
    idtiposdestinos int NOT NULL PRIMARY KEY,
    clase nvarchar(255) NULL,
    descripcion nvarchar(max) NULL
)
GO

CREATE TABLE tiposintervenciones (
    idtiposintervenciones int NOT NULL PRIMARY KEY,
    clase nvarchar(255) NULL,
    clasetrabajo nvarchar(255) NULL,
    descripcion nvarchar(255) NULL
)
GO

CREATE TABLE tiposobras (
    idtiposobras int NOT NULL PRIMARY KEY,
    clase nvarchar(255) NULL,
    descripcion nvarchar(255) NULL
)
GO

CREATE TABLE transferencias (
    tclave int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    observaciones nvarchar(max) NULL,
    tcc nvarchar(255) NULL,
    tcccolegiado bit NULL,
    tccliente int NULL,
    tccolegiado int NULL,
    tcodigo nvarchar(255) NULL,
    tconcepto nvarchar(255) NULL,
    tconcepto2 nvarchar(255) NULL,
    tconcepto3 nvarchar(255) NULL,
    tconcepto4 nvarchar(255) NULL,
    tcp nvarchar(255) NULL,
    tdireccion nvarchar(255) NULL,
    tempresa nvarchar(255) NULL,
    tfecha datetime NULL,
    timporte decimal(18,2) NULL,
    tnif nvarchar(255) NULL,
    tnombre nvarchar(255) NULL,
    tnumfact int NULL,
    tnumfacttabla nvarchar(255) NULL,
    tnumremesa int NULL,
    tpoblacion nvarchar(255) NULL,
    tprovincia nvarchar(255) NULL,
    tremesado bit NULL DEFAULT 0
)
GO

CREATE TABLE usuarios (
    usuario nvarchar(50) NOT NULL PRIMARY KEY,
    departamento nvarchar(50) NULL,
    email nvarchar(255) NULL,
    niveladministrador bit NULL,
    nivelcontabilidad bit NULL,
    nivelremesas bit NULL,
    nombre nvarchar(255) NULL,
    password nvarchar(255) NULL
)
GO

CREATE TABLE Variables (
    vnombre nvarchar(100) NOT NULL PRIMARY KEY,
    vvalord float NULL,
    vvalorf datetime NULL,
    vvalori int NULL,
    vvalors nvarchar(max) NULL
)
GO

CREATE VIEW vtiposclasepromotor AS SELECT idtiposclasepromotor, descripcion, clase FROM tiposclasepromotor
GO

CREATE VIEW vtiposdestino AS SELECT idtiposdestinos, descripcion, clase FROM tiposdestino
GO

CREATE VIEW vtiposintervenciones AS SELECT idtiposintervenciones, descripcion, clase, clasetrabajo FROM tiposintervenciones
GO

CREATE VIEW vtiposobras AS SELECT idtiposobras, descripcion, clase FROM tiposobras
GO

-- ---------------------------------------------------------------------------
-- Base rows (fictitious data; every host is localhost)
-- ---------------------------------------------------------------------------

INSERT INTO usuarios (usuario, nombre, password, departamento, email, niveladministrador, nivelcontabilidad, nivelremesas) VALUES ('ADMIN', 'Administrador', '', 'Informática', 'admin@localhost', 1, 1, 1)
GO
INSERT INTO usuarios (usuario, nombre, password, departamento, email, niveladministrador, nivelcontabilidad, nivelremesas) VALUES ('VISADOS', 'Usuario Visados', '', 'Visados', 'visados@localhost', 0, 0, 0)
GO

INSERT INTO actualizaciones (fecha, descripcion) VALUES ('2026-11-20', 'Nueva búsqueda avanzada de colegiados')
GO
INSERT INTO actualizaciones (fecha, descripcion) VALUES ('2026-12-01', 'Facturación: líneas del ejercicio 2026')
GO
INSERT INTO actualizaciones (fecha, descripcion) VALUES ('2026-12-10', 'Registro de entradas y salidas con código CSV')
GO

INSERT INTO Variables (vnombre, vvalori, vvalorf) VALUES ('CalculandoCodigoVisado', 0, NULL)
GO
INSERT INTO Variables (vnombre, vvalori, vvalorf) VALUES ('FechaUltimaCuotaColegial', 0, '2026-10-01')
GO
INSERT INTO Variables (vnombre, vvalori, vvalorf) VALUES ('FechaUltimaCuotaSeguroVida', 0, '2026-10-01')
GO
INSERT INTO Variables (vnombre, vvalori, vvalorf) VALUES ('FechaUltimaMigraciongalvaTorCloud', 0, '2026-12-01 08:00:00')
GO
INSERT INTO Variables (vnombre, vvalori, vvalorf) VALUES ('FechaDiscoConsejoInicial', 0, '2026-01-01')
GO
INSERT INTO Variables (vnombre, vvalori, vvalorf) VALUES ('FechaDiscoConsejoFinal', 0, '2026-06-30')
GO

INSERT INTO pueblos (cp, poblacion, municipio, ayuntamiento, provincia, codigo_municipio, codigo_provincia) VALUES ('28001', 'MADRID', 'MADRID', 'MADRID', 'MADRID', '079', '28')
GO
INSERT INTO pueblos (cp, poblacion, municipio, ayuntamiento, provincia, codigo_municipio, codigo_provincia) VALUES ('28801', 'ALCALA DE HENARES', 'ALCALA DE HENARES', 'ALCALA DE HENARES', 'MADRID', '005', '28')
GO
INSERT INTO pueblos (cp, poblacion, municipio, ayuntamiento, provincia, codigo_municipio, codigo_provincia) VALUES ('28901', 'GETAFE', 'GETAFE', 'GETAFE', 'MADRID', '065', '28')
GO
INSERT INTO pueblos (cp, poblacion, municipio, ayuntamiento, provincia, codigo_municipio, codigo_provincia) VALUES ('19001', 'GUADALAJARA', 'GUADALAJARA', 'GUADALAJARA', 'GUADALAJARA', '130', '19')
GO

INSERT INTO colegiados (ccolegiado, ccolegiadooficial, nombre, apellidos, dni, direccion, cp, poblacion, provincia, movil, [e-mail], sexo, situacion, csituacion, acreditado, conmusat, conpremaat, musaatplus, ctipopoliza, importecobertura, responsabilidadcivil, fechacolegiado, fechanacimiento, cuentacontabledeudor, cuentacontableacreedor, delegacion, sociedad, inhab_activo, incom_activo, noremesar) VALUES (1, '1001', 'PRUEBA UNO, ANA', 'PRUEBA UNO', '00000001R', 'CALLE MAYOR 1', '28001', 'MADRID', 'MADRID', '600000001', 'ana@localhost', 'M', 'Alta', 'Ejerciente', 'Residente', 1, 0, '', 'A', 150000, 1, '2010-05-10', '1980-02-15', '430000001', '410000001', '1', 0, 0, 0, 0)
GO
INSERT INTO colegiados (ccolegiado, ccolegiadooficial, nombre, apellidos, dni, direccion, cp, poblacion, provincia, movil, [e-mail], sexo, situacion, csituacion, acreditado, conmusat, conpremaat, musaatplus, ctipopoliza, importecobertura, fechacolegiado, fechanacimiento, cuentacontabledeudor, cuentacontableacreedor, delegacion, sociedad, inhab_activo, incom_activo, noremesar) VALUES (2, '1002', 'PRUEBA DOS, LUIS', 'PRUEBA DOS', '00000002W', 'AVENIDA CENTRAL 2', '28801', 'ALCALA DE HENARES', 'MADRID', '600000002', 'luis@localhost', 'H', 'Alta', 'Ejerciente', 'No Residente', 0, 1, '', 'B', 0, '2015-09-01', '1985-07-20', '430000002', '410000002', '1', 0, 0, 0, 0)
GO
INSERT INTO colegiados (ccolegiado, ccolegiadooficial, nombre, apellidos, dni, direccion, cp, poblacion, provincia, movil, [e-mail], sexo, situacion, csituacion, acreditado, conmusat, conpremaat, musaatplus, ctipopoliza, importecobertura, fechacolegiado, fechabaja, cuentacontabledeudor, cuentacontableacreedor, delegacion, sociedad, inhab_activo, incom_activo, noremesar) VALUES (3, '1003', 'PRUEBA TRES, EVA', 'PRUEBA TRES', '00000003A', 'PLAZA NUEVA 3', '28901', 'GETAFE', 'MADRID', '600000003', 'eva@localhost', 'M', 'Baja', 'No Ejerciente', 'Residente', 0, 0, '', '', 0, '2005-03-01', '2020-12-31', '430000003', '410000003', '1', 0, 0, 0, 1)
GO

INSERT INTO clientes (ccliente, nombre, dni, direccion, cp, localidad, provincia, movil, [e-mail], cuentacontabledeudor, cuentacontableacreedor) VALUES (1, 'CLIENTE DE PRUEBA SL', 'B00000001', 'CALLE INDUSTRIA 10', '28901', 'GETAFE', 'MADRID', '910000001', 'cliente@localhost', '430100001', '410100001')
GO

INSERT INTO propietarios (codpropietario, nombre, cif, direccion, cp, municipio, provincia, telefono, email) VALUES (1, 'PROMOTORA DE PRUEBA SA', 'A00000001', 'CALLE OBRA 5', '28001', 'MADRID', 'MADRID', '910000002', 'promotora@localhost')
GO

INSERT INTO contratos (ncontrato, codexpediente, codvisado, fechacontrato, fechavisado, clasetrabajo, norma, tipo, cnewdireccion, emplazamiento, municipio, provincia, codpos, presupuesto, superficie, volumen, pemseguridad, anulado, cestadodigital, cestadoexportacion, intercolegial, delegacion, observaciones) VALUES (1, 'C-2026/00001', '2026/0001', '2026-02-02', '2026-02-10', 'DIRECCION DE OBRA', 'N1', 'VISADO', 'CALLE OBRA 5', 'CALLE OBRA 5', 'MADRID', 'MADRID', '28001', 250000, 300, 900, 5000, 0, 0, 0, 0, '1', '')
GO
INSERT INTO contratoscolegiados (cncontrato, cccolegiado, porcentage, cantidad, total, primerplazo, irpf, iva, src, coberturamusaat) VALUES (1, 1, 100, 3000, 3630, 0, 15, 21, 0, 0)
GO
INSERT INTO contratadopor (cporcontrato, cporpropietario, porcentaje) VALUES (1, 1, 100)
GO
INSERT INTO contratospropietarios (cncontrato, ccodpropietario, porcentaje, cantidad, primerplazo, irpf, cp_colegiado, cp_iva, cp_irpf, cp_cantirpf) VALUES (1, 1, 100, 3000, 0, 0, 1, 21, 0, 0)
GO
INSERT INTO estadistica (encontrato, tipoobra, tipointervencionprofesional, destinoprincipal, clasepromotor, nedificios, nviviendas, supertotal, superdestvivienda, superdestgaraje, superdestotrosusos, edifsobresuperficie, edifbajosuperficie) VALUES (1, 1, 1, 1, 'A', 1, 4, 300, 250, 50, 0, 250, 50)
GO
-- A 2025 work of PRUEBA DOS, approved (visar) with an intervention type of the MUSAAT cessation report (11-17).
INSERT INTO contratos (ncontrato, codexpediente, codvisado, fechacontrato, fechavisado, visar, clasetrabajo, norma, tipo, cnewdireccion, emplazamiento, municipio, provincia, codpos, presupuesto, superficie, volumen, pemseguridad, anulado, cestadodigital, cestadoexportacion, intercolegial, delegacion, observaciones) VALUES (2, 'C-2025/00901', '2025/0901', '2025-06-02', '2025-06-10', 1, 'DIRECCION DE OBRA', 'N1', 'VISADO', 'AVENIDA CENTRAL 20', 'AVENIDA CENTRAL 20', 'ALCALA DE HENARES', 'MADRID', '28801', 120000, 150, 450, 2000, 0, 0, 0, 0, '1', '')
GO
INSERT INTO contratoscolegiados (cncontrato, cccolegiado, porcentage, cantidad, total, primerplazo, irpf, iva, src, coberturamusaat) VALUES (2, 2, 100, 1500, 1815, 0, 15, 21, 0, 0)
GO
INSERT INTO estadistica (encontrato, tipoobra, tipointervencionprofesional, destinoprincipal, clasepromotor, nedificios, nviviendas, supertotal, superdestvivienda, superdestgaraje, superdestotrosusos, edifsobrenplantas, edifsobresuperficie, edifbajonplantas, edifbajosuperficie, edifsobrealtura, usoedificio) VALUES (2, 2, 12, 1, 'A', 1, 1, 150, 150, 0, 0, '2', 150, '0', 0, 7, 'VENTA')
GO

INSERT INTO listaincidencias (liincidencia) VALUES ('FALTA LA HOJA DE ENCARGO')
GO
INSERT INTO libroordenes (locontrato, lonumero, lofecha, numlibro, lo_nombre) VALUES ('1', 1, '2026-03-02', '1', 'ANA')
GO
INSERT INTO libroincidencias (licontrato, linumero, lifecha, numlibro, li_nombre) VALUES ('1', 1, '2026-03-03', '1', 'ANA')
GO
INSERT INTO avisoscartas (acncontrato, accodpropietario, acccolegiado, acfechaemision, acimporte, aciva, acirpf, acmodelo, acimpreso, acnumaviso, acpagado, acconceptoshonorarios1, accantidadhonorarios1) VALUES (1, 1, 1, '2026-03-01', 1210, 21, 0, 'A', 0, 1, 0, 'HONORARIOS DIRECCION DE OBRA', 1000)
GO

INSERT INTO tiposobras (idtiposobras, descripcion, clase) VALUES (1, 'Edificación de nueva planta', 'OBRA')
GO
INSERT INTO tiposobras (idtiposobras, descripcion, clase) VALUES (2, 'Reforma y rehabilitación', 'OBRA')
GO
INSERT INTO tiposintervenciones (idtiposintervenciones, descripcion, clase, clasetrabajo) VALUES (1, 'Dirección de ejecución de obra', 'DEO', 'DIRECCION DE OBRA')
GO
INSERT INTO tiposintervenciones (idtiposintervenciones, descripcion, clase, clasetrabajo) VALUES (2, 'Coordinación de seguridad y salud', 'CSS', 'COORDINACION SEGURIDAD')
GO
INSERT INTO tiposintervenciones (idtiposintervenciones, descripcion, clase, clasetrabajo) VALUES (12, 'Dirección de ejecución de obra de reforma', 'DEO', 'DIRECCION DE OBRA')
GO
INSERT INTO tiposdestino (idtiposdestinos, descripcion, clase) VALUES (1, 'Vivienda', 'DESTINO')
GO
INSERT INTO tiposdestino (idtiposdestinos, descripcion, clase) VALUES (2, 'Otros usos', 'DESTINO')
GO
INSERT INTO tiposclasepromotor (idtiposclasepromotor, descripcion, clase) VALUES ('A', 'Persona física', 'PROMOTOR')
GO
INSERT INTO tiposclasepromotor (idtiposclasepromotor, descripcion, clase) VALUES ('H', 'Sociedad mercantil', 'PROMOTOR')
GO

INSERT INTO aux_busqueda_colegiados (nombrecamporeal, nombrecamporetocado, tipocampo, orden) VALUES ('Nombre', 'Nombre', 'Texto', 0)
GO
INSERT INTO aux_busqueda_colegiados (nombrecamporeal, nombrecamporetocado, tipocampo, orden) VALUES ('ccolegiadooficial', 'Nº Colegiado', 'TextoExacto', 1)
GO
INSERT INTO aux_busqueda_colegiados (nombrecamporeal, nombrecamporetocado, tipocampo, orden) VALUES ('dni', 'NIF', 'Texto', 2)
GO
INSERT INTO aux_busqueda_colegiados (nombrecamporeal, nombrecamporetocado, tipocampo, orden) VALUES ('poblacion', 'Localidad', 'Texto', 3)
GO
INSERT INTO aux_busqueda_colegiados (nombrecamporeal, nombrecamporetocado, tipocampo, orden) VALUES ('situacion', 'Situación', 'TextoExacto', 4)
GO
INSERT INTO aux_busqueda_colegiados (nombrecamporeal, nombrecamporetocado, tipocampo, orden) VALUES ('fechacolegiado', 'Fecha colegiación', 'Fecha', 5)
GO
INSERT INTO aux_busqueda_colegiados (nombrecamporeal, nombrecamporetocado, tipocampo, orden) VALUES ('conmusat', 'Con MUSAAT', 'Booleano', 6)
GO

-- Invoice lines of 2026: each names its real table, created above
-- Facturas Varias is line 'F' + year: the line of expense invoices made from notices and settlements (LineaF).
INSERT INTO _adm_facturaciontablas (tablafacturasreal, tablafacturasmostrar, linea, empresa, ejercicio, abono, rectificada, plantilla, numfactcompleto, factura) VALUES ('FACTVARIOSCUOTA2026', 'Facturas Varias 2026', 'F2026', 'COAAT', 2026, 0, 0, 'Factura_COAATIE_v1.png', 'FV26/', 'Facturas Varias')
GO
INSERT INTO _adm_facturaciontablas (tablafacturasreal, tablafacturasmostrar, linea, empresa, ejercicio, abono, rectificada, plantilla, numfactcompleto, factura) VALUES ('FACTVARIOSCUOTAABONOS2026', 'Abonos Facturas Varias 2026', 'FACTVARIOSCUOTAABONOS2026', 'COAAT', 2026, 1, 1, 'Factura_COAATIE_v1.png', 'AFV26/', 'Abonos Facturas Varias')
GO
INSERT INTO _adm_facturaciontablas (tablafacturasreal, tablafacturasmostrar, linea, empresa, ejercicio, abono, rectificada, plantilla, numfactcompleto, factura) VALUES ('COAATICC2026', 'Cuotas Colegiales 2026', 'COAATICC2026', 'COAAT', 2026, 0, 0, 'Factura_COAATIE_v1.png', 'CC26/', 'Cuotas Colegiales')
GO
INSERT INTO _adm_facturaciontablas (tablafacturasreal, tablafacturasmostrar, linea, empresa, ejercicio, abono, rectificada, plantilla, numfactcompleto, factura) VALUES ('COAATICR2026', 'Abonos Cuotas Colegiales 2026', 'COAATICR2026', 'COAAT', 2026, 1, 1, 'Factura_COAATIE_v1.png', 'CR26/', 'Abonos Cuotas Colegiales')
GO
INSERT INTO _adm_facturaciontablas (tablafacturasreal, tablafacturasmostrar, linea, empresa, ejercicio, abono, rectificada, plantilla, numfactcompleto, factura) VALUES ('COAATIBB2026', 'Bolsa de Trabajo 2026', 'COAATIBB2026', 'COAAT', 2026, 0, 0, 'Factura_COAATIE_v1.png', 'BB26/', 'Bolsa de Trabajo')
GO
INSERT INTO _adm_facturaciontablas (tablafacturasreal, tablafacturasmostrar, linea, empresa, ejercicio, abono, rectificada, plantilla, numfactcompleto, factura) VALUES ('COAATISS2026', 'Servicios Colegiales 2026', 'COAATISS2026', 'COAAT', 2026, 0, 0, 'Factura_COAATIE_v1.png', 'SS26/', 'Servicios Colegiales')
GO
INSERT INTO _adm_facturaciontablas (tablafacturasreal, tablafacturasmostrar, linea, empresa, ejercicio, abono, rectificada, plantilla, numfactcompleto, factura) VALUES ('COAATISR2026', 'Abonos Servicios Colegiales 2026', 'COAATISR2026', 'COAAT', 2026, 1, 1, 'Factura_COAATIE_v1.png', 'SR26/', 'Abonos Servicios Colegiales')
GO
INSERT INTO _adm_facturaciontablas (tablafacturasreal, tablafacturasmostrar, linea, empresa, ejercicio, abono, rectificada, plantilla, numfactcompleto, factura) VALUES ('RECIBOS_COLEGIO2026', 'Recibos Colegio 2026', 'RECIBOS_COLEGIO2026', 'COAAT', 2026, 0, 0, 'Factura_COAATIE_v1.png', 'RC26/', 'Recibos Colegio')
GO
INSERT INTO _adm_facturaciontablas (tablafacturasreal, tablafacturasmostrar, linea, empresa, ejercicio, abono, rectificada, plantilla, numfactcompleto, factura) VALUES ('FACTLIQUIDACION2026', 'Liquidaciones 2026', 'FACTLIQUIDACION2026', 'COAAT', 2026, 0, 0, 'Factura_Liquidacion.png', 'L26/', 'Liquidaciones')
GO
INSERT INTO _adm_facturaciontablas (tablafacturasreal, tablafacturasmostrar, linea, empresa, ejercicio, abono, rectificada, plantilla, numfactcompleto, factura) VALUES ('FACTVISADOSPROPIETARIOS2026', 'Facturas Propietarios 2026', 'FACTVISADOSPROPIETARIOS2026', 'COAAT', 2026, 0, 0, 'Factura_Propietarios.png', 'P26/', 'Facturas Propietarios')
GO
INSERT INTO _adm_facturaciontablas (tablafacturasreal, tablafacturasmostrar, linea, empresa, ejercicio, abono, rectificada, plantilla, numfactcompleto, factura) VALUES ('PROFORMA2026', 'Proformas 2026', 'PROFORMA2026', 'COAAT', 2026, 0, 0, 'Factura_COAATIE_v1.png', 'PF26/', 'Proformas')
GO
INSERT INTO _adm_facturaciontablas (tablafacturasreal, tablafacturasmostrar, linea, empresa, ejercicio, abono, rectificada, plantilla, numfactcompleto, factura) VALUES ('FACTMUSAAT2026', 'Facturas MUSAAT 2026', 'FACTMUSAAT2026', 'AGENCIA', 2026, 0, 0, 'Factura_NORRAVIA_v1.png', 'FM26/', 'Facturas MUSAAT')
GO
INSERT INTO _adm_facturaciontablas (tablafacturasreal, tablafacturasmostrar, linea, empresa, ejercicio, abono, rectificada, plantilla, numfactcompleto, factura) VALUES ('FACTMUSAATABONOS2026', 'Abonos MUSAAT 2026', 'FACTMUSAATABONOS2026', 'AGENCIA', 2026, 1, 1, 'Factura_NORRAVIA_v1.png', 'AFM26/', 'Abonos MUSAAT')
GO
INSERT INTO _adm_facturaciontablas (tablafacturasreal, tablafacturasmostrar, linea, empresa, ejercicio, abono, rectificada, plantilla, numfactcompleto, factura) VALUES ('MUSAATAS2026', 'Seguros AS 2026', 'MUSAATAS2026', 'AGENCIA', 2026, 0, 0, 'Factura_NORRAVIA_v1.png', 'AS26/', 'Seguros AS')
GO
INSERT INTO _adm_facturaciontablas (tablafacturasreal, tablafacturasmostrar, linea, empresa, ejercicio, abono, rectificada, plantilla, numfactcompleto, factura) VALUES ('MUSAATASR2026', 'Abonos Seguros AS 2026', 'MUSAATASR2026', 'AGENCIA', 2026, 1, 1, 'Factura_NORRAVIA_v1.png', 'ASR26/', 'Abonos Seguros AS')
GO
INSERT INTO _adm_facturaciontablas (tablafacturasreal, tablafacturasmostrar, linea, empresa, ejercicio, abono, rectificada, plantilla, numfactcompleto, factura) VALUES ('MUSAATZZ2026', 'Seguros ZZ 2026', 'MUSAATZZ2026', 'AGENCIA', 2026, 0, 0, 'Factura_NORRAVIA_v1.png', 'ZZ26/', 'Seguros ZZ')
GO
INSERT INTO _adm_facturaciontablas (tablafacturasreal, tablafacturasmostrar, linea, empresa, ejercicio, abono, rectificada, plantilla, numfactcompleto, factura) VALUES ('MUSAATZR2026', 'Abonos Seguros ZZ 2026', 'MUSAATZR2026', 'AGENCIA', 2026, 1, 1, 'Factura_NORRAVIA_v1.png', 'ZR26/', 'Abonos Seguros ZZ')
GO
INSERT INTO _adm_facturaciontablas (tablafacturasreal, tablafacturasmostrar, linea, empresa, ejercicio, abono, rectificada, plantilla, numfactcompleto, factura) VALUES ('MUSAATEE2026', 'Seguros EE 2026', 'MUSAATEE2026', 'AGENCIA', 2026, 0, 0, 'Factura_NORRAVIA_v1.png', 'EE26/', 'Seguros EE')
GO
INSERT INTO _adm_facturaciontablas (tablafacturasreal, tablafacturasmostrar, linea, empresa, ejercicio, abono, rectificada, plantilla, numfactcompleto, factura) VALUES ('MUSAATER2026', 'Abonos Seguros EE 2026', 'MUSAATER2026', 'AGENCIA', 2026, 1, 1, 'Factura_NORRAVIA_v1.png', 'ER26/', 'Abonos Seguros EE')
GO
INSERT INTO _adm_facturaciontablas (tablafacturasreal, tablafacturasmostrar, linea, empresa, ejercicio, abono, rectificada, plantilla, numfactcompleto, factura) VALUES ('MUSAATPP2026', 'Seguros PP 2026', 'MUSAATPP2026', 'AGENCIA', 2026, 0, 0, 'Factura_NORRAVIA_v1.png', 'PP26/', 'Seguros PP')
GO
INSERT INTO _adm_facturaciontablas (tablafacturasreal, tablafacturasmostrar, linea, empresa, ejercicio, abono, rectificada, plantilla, numfactcompleto, factura) VALUES ('MUSAATPR2026', 'Abonos Seguros PP 2026', 'MUSAATPR2026', 'AGENCIA', 2026, 1, 1, 'Factura_NORRAVIA_v1.png', 'PR26/', 'Abonos Seguros PP')
GO
INSERT INTO _adm_facturaciontablas (tablafacturasreal, tablafacturasmostrar, linea, empresa, ejercicio, abono, rectificada, plantilla, numfactcompleto, factura) VALUES ('MUSAATGG2026', 'Seguros GG 2026', 'MUSAATGG2026', 'AGENCIA', 2026, 0, 0, 'Factura_NORRAVIA_v1.png', 'GG26/', 'Seguros GG')
GO
INSERT INTO _adm_facturaciontablas (tablafacturasreal, tablafacturasmostrar, linea, empresa, ejercicio, abono, rectificada, plantilla, numfactcompleto, factura) VALUES ('MUSAATGR2026', 'Abonos Seguros GG 2026', 'MUSAATGR2026', 'AGENCIA', 2026, 1, 1, 'Factura_NORRAVIA_v1.png', 'GR26/', 'Abonos Seguros GG')
GO
INSERT INTO _adm_facturaciontablas (tablafacturasreal, tablafacturasmostrar, linea, empresa, ejercicio, abono, rectificada, plantilla, numfactcompleto, factura) VALUES ('MUSAATSS2026', 'Seguros SS 2026', 'MUSAATSS2026', 'AGENCIA', 2026, 0, 0, 'Factura_NORRAVIA_v1.png', 'MS26/', 'Seguros SS')
GO
INSERT INTO _adm_facturaciontablas (tablafacturasreal, tablafacturasmostrar, linea, empresa, ejercicio, abono, rectificada, plantilla, numfactcompleto, factura) VALUES ('FUNDACIOND2026', 'Fundación 2026', 'FUNDACIOND2026', 'FUNDACION', 2026, 0, 0, 'Factura_COAATIE_v1.png', 'FD26/', 'Fundación')
GO
INSERT INTO _adm_facturaciontablas (tablafacturasreal, tablafacturasmostrar, linea, empresa, ejercicio, abono, rectificada, plantilla, numfactcompleto, factura) VALUES ('FUNDACIONDR2026', 'Abonos Fundación 2026', 'FUNDACIONDR2026', 'FUNDACION', 2026, 1, 1, 'Factura_COAATIE_v1.png', 'FDR26/', 'Abonos Fundación')
GO

-- Fees and catalogues
INSERT INTO Normas (norma, descripcion, grupo, tarifa, tarifaregistro, tarifavisado, hijo0) VALUES ('N1', 'Dirección de ejecución de obra', 'OBRA', 1.2, 30, 60, 'S')
GO
INSERT INTO Normas2026 (norma, descripcion, grupo, tarifa, tarifaregistro, tarifavisado) VALUES ('N1', 'Dirección de ejecución de obra', 'OBRA', 1.2, 30, 60)
GO
INSERT INTO Normas (norma, descripcion, grupo, tarifa, tarifaregistro, tarifavisado, hijo0) VALUES ('N2', 'Coordinación de seguridad y salud', 'SEGURIDAD', 0.8, 20, 40, 'S')
GO
INSERT INTO Normas2026 (norma, descripcion, grupo, tarifa, tarifaregistro, tarifavisado) VALUES ('N2', 'Coordinación de seguridad y salud', 'SEGURIDAD', 0.8, 20, 40)
GO
INSERT INTO Normas (norma, descripcion, grupo, tarifa, tarifaregistro, tarifavisado) VALUES ('N3', 'Certificados e informes', 'OTROS', 0, 15, 30)
GO
INSERT INTO Normas2026 (norma, descripcion, grupo, tarifa, tarifaregistro, tarifavisado) VALUES ('N3', 'Certificados e informes', 'OTROS', 0, 15, 30)
GO
INSERT INTO conceptos (codconcepto, concepto, descripcion, precio, importe, iva, cuentacontable, fvccuentacontable, departamento, proyecto, incluir347) VALUES ('1', 'Cuota colegial trimestral', 'Cuota colegial trimestral', 90, 90, 0, '70500000', '70500000', '01', 'GENERAL', 1)
GO
INSERT INTO conceptos (codconcepto, concepto, descripcion, precio, importe, iva, cuentacontable, fvccuentacontable, departamento, proyecto, incluir347) VALUES ('2', 'Certificado colegial', 'Certificado colegial', 15, 15, 21, '70520000', '70520000', '01', 'GENERAL', 1)
GO
INSERT INTO conceptos (codconcepto, concepto, descripcion, precio, importe, iva, cuentacontable, fvccuentacontable, departamento, proyecto, incluir347) VALUES ('3', 'Curso de formación', 'Curso de formación', 120, 120, 21, '70530000', '70530000', '02', 'GENERAL', 1)
GO
INSERT INTO conceptos (codconcepto, concepto, descripcion, precio, importe, iva, cuentacontable, fvccuentacontable, departamento, proyecto, incluir347) VALUES ('4', 'Seguro RC profesional', 'Seguro RC profesional', 60, 60, 0, '70510000', '70510000', '03', 'GENERAL', 0)
GO
INSERT INTO _adm_formaspago (formapago) VALUES ('Cargo Cuenta Bancaria')
GO
INSERT INTO _adm_formaspago (formapago) VALUES ('Transferencia')
GO
INSERT INTO _adm_formaspago (formapago) VALUES ('Caja')
GO
INSERT INTO _adm_formaspago (formapago) VALUES ('Tarjeta')
GO
INSERT INTO _adm_formaspago (formapago) VALUES ('Talón')
GO
-- The provincial colleges (code, province): the lists of colleges (Catalana Occidente, training)
INSERT INTO minoraciones (codigo, provincia) VALUES ('A', 'ALICANTE')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('AB', 'ALBACETE')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('AM', 'ALMERIA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('AS', 'ASTURIAS')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('AV', 'AVILA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('BZ', 'BADAJOZ')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('IB', 'BALEARES')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('BA', 'BARCELONA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('BU', 'BURGOS')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('CC', 'CACERES')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('CA', 'CADIZ')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('CN', 'CANTABRIA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('CS', 'CASTELLON')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('CE', 'CEUTA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('CR', 'CIUDAD REAL')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('CO', 'CORDOBA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('LC', 'LA CORUÑA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('CU', 'CUENCA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('GI', 'GIRONA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('GR', 'GRANADA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('GU', 'GUADALAJARA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('GP', 'GUIPUZCOA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('HL', 'HUELVA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('HU', 'HUESCA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('JA', 'JAEN')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('LE', 'LEON')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('LL', 'LLEIDA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('LO', 'LA RIOJA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('LU', 'LUGO')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('MA', 'MADRID')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('ML', 'MALAGA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('ME', 'MELILLA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('MU', 'MURCIA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('NA', 'NAVARRA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('OU', 'OURENSE')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('PA', 'PALENCIA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('LP', 'LAS PALMAS')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('PO', 'PONTEVEDRA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('SA', 'SALAMANCA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('TE', 'SANTA CRUZ DE TENERIFE')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('SG', 'SEGOVIA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('SE', 'SEVILLA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('SO', 'SORIA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('TA', 'TARRAGONA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('TL', 'TERUEL')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('TO', 'TOLEDO')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('VA', 'VALENCIA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('VL', 'VALLADOLID')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('VI', 'ALAVA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('VZ', 'VIZCAYA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('ZA', 'ZAMORA')
GO
INSERT INTO minoraciones (codigo, provincia) VALUES ('ZG', 'ZARAGOZA')
GO
INSERT INTO bancos (gbbanco, gbempresa, gbcuenta, gbbic, gbsubcuentacontable, gbpreferido) VALUES ('BANCO PRUEBA COLEGIO', 'BELLAREX', 'ES0000000000000000000001', 'BPRUESMMXXX', '57200001', 1)
GO
INSERT INTO bancos (gbbanco, gbempresa, gbcuenta, gbbic, gbsubcuentacontable, gbpreferido) VALUES ('BANCO PRUEBA AGENCIA', 'AGENCIA', 'ES0000000000000000000002', 'BPRUESMMXXX', '57200002', 0)
GO
INSERT INTO bancos (gbbanco, gbempresa, gbcuenta, gbbic, gbsubcuentacontable, gbpreferido) VALUES ('BANCO PRUEBA FUNDACION', 'FUNDACION', 'ES0000000000000000000003', 'BPRUESMMXXX', '57200003', 0)
GO
INSERT INTO bancoslistado (lbentidad, lbbic) VALUES ('0000', 'BPRUESMMXXX')
GO
INSERT INTO codigosrechazo (codigo, definicion) VALUES ('AM04', 'Fondos insuficientes')
GO
INSERT INTO codigosrechazo (codigo, definicion) VALUES ('MD06', 'Devolucion solicitada por el cliente')
GO
INSERT INTO _adm_correoelectronico (mail_host, mail_puerto, mail_ssl, mail_usuario, mail_password, mail_email_from, mail_email_toreply, mail_email_copiadetodo, prioridad) VALUES ('127.0.0.1', 2525, 0, 'colegio@localhost', '', 'colegio@localhost', 'colegio@localhost', '', 1)
GO
INSERT INTO _textos (codigo, texto) VALUES ('RGPD_Factura_Colegio', 'Sus datos se tratan conforme a la normativa de protección de datos.')
GO
INSERT INTO _textos (codigo, texto) VALUES ('email_incidencia_notapie_v1', 'Mensaje generado por el programa del colegio.')
GO
INSERT INTO escuela_universitaria (cod_escuela, codigo, nombrecodigo) VALUES ('01', '01', 'ESCUELA DE EDIFICACIÓN 1')
GO
INSERT INTO escuela_universitaria (cod_escuela, codigo, nombrecodigo) VALUES ('02', '02', 'ESCUELA DE EDIFICACIÓN 2')
GO

-- Search field lists
INSERT INTO aux_busqueda_contratos (nombrecamporeal, nombrecamporetocado, tipocampo, orden, tablas, [where]) VALUES ('contratos.CodExpediente', 'Expediente', 'Texto', 0, '', '')
GO
INSERT INTO aux_busqueda_contratos (nombrecamporeal, nombrecamporetocado, tipocampo, orden, tablas, [where]) VALUES ('contratos.CodVisado', 'Visado', 'Texto', 1, '', '')
GO
INSERT INTO aux_busqueda_contratos (nombrecamporeal, nombrecamporetocado, tipocampo, orden, tablas, [where]) VALUES ('contratos.Emplazamiento', 'Emplazamiento', 'Texto', 2, '', '')
GO
INSERT INTO aux_busqueda_contratos (nombrecamporeal, nombrecamporetocado, tipocampo, orden, tablas, [where]) VALUES ('colegiados.Nombre', 'Colegiado', 'Texto', 3, '', '')
GO
INSERT INTO aux_busqueda_contratos (nombrecamporeal, nombrecamporetocado, tipocampo, orden, tablas, [where]) VALUES ('propietarios.Nombre', 'Propietario', 'Texto', 4, '', '')
GO
INSERT INTO aux_busqueda_contratos (nombrecamporeal, nombrecamporetocado, tipocampo, orden, tablas, [where]) VALUES ('contratos.cestadodigital', 'Estado digital', 'TextoTipo1', 5, '', '')
GO
INSERT INTO aux_busqueda_propietarios (nombrecamporeal, nombrecamporetocado, tipocampo, orden) VALUES ('Nombre', 'Nombre', 'Texto', 0)
GO
INSERT INTO aux_busqueda_propietarios (nombrecamporeal, nombrecamporetocado, tipocampo, orden) VALUES ('CIF', 'CIF', 'Texto', 1)
GO
INSERT INTO aux_busqueda_propietarios (nombrecamporeal, nombrecamporetocado, tipocampo, orden) VALUES ('Municipio', 'Municipio', 'Texto', 2)
GO
INSERT INTO aux_busqueda_facturas (nombrecamporeal, nombrecamporetocado, tipocampo, orden) VALUES ('NumFact', 'Número', 'LongExacto', 0)
GO
INSERT INTO aux_busqueda_facturas (nombrecamporeal, nombrecamporetocado, tipocampo, orden) VALUES ('Fecha', 'Fecha', 'Fecha', 1)
GO
INSERT INTO aux_busqueda_facturas (nombrecamporeal, nombrecamporetocado, tipocampo, orden) VALUES ('Concepto', 'Concepto', 'Texto', 2)
GO
INSERT INTO aux_busqueda_remesas (nombrecamporeal, nombrecamporetocado, tipocampo, orden, tablas, [where]) VALUES ('RConcepto1', 'Concepto', 'Texto', 0, '', '')
GO
INSERT INTO aux_busqueda_remesas (nombrecamporeal, nombrecamporetocado, tipocampo, orden, tablas, [where]) VALUES ('RFechaCreacion', 'Fecha', 'Fecha', 1, '', '')
GO
INSERT INTO aux_busqueda_remesas (nombrecamporeal, nombrecamporetocado, tipocampo, orden, tablas, [where]) VALUES ('RNumRemesa', 'Remesa', 'LongExacto', 2, '', '')
GO
INSERT INTO aux_busqueda_cursos (nombrecamporeal, nombrecamporetocado, tipocampo, orden, tablas, [where]) VALUES ('form_cursos.Nombre', 'Curso', 'Texto', 0, '', '')
GO
INSERT INTO aux_busqueda_cursos (nombrecamporeal, nombrecamporetocado, tipocampo, orden, tablas, [where]) VALUES ('form_cursos.COD_CURSO', 'Código', 'LongExacto', 1, '', '')
GO
INSERT INTO aux_busqueda_colegiados_sql (consulta_nombre, consulta_select, consulta_from, consulta_where, consulta_orderby, tipo) VALUES ('Colegiados en alta', '*', 'colegiados', 'situacion=''Alta''', 'nombre', 'COLEGIADO')
GO
INSERT INTO aux_busqueda_colegiados_sql (consulta_nombre, consulta_select, consulta_from, consulta_where, consulta_orderby, tipo) VALUES ('Traspaso Cuota Colegial', 'ccolegiado, ccolegiadooficial AS Codigo, nombre AS Nombre, cuotacolegial AS Cuota_Colegial, cccargos AS Cuenta_Cargos, noremesar AS NOREMESAR, acreditado AS tipo', 'colegiados', 'situacion=''Alta'' AND cuotacolegial>0', 'ccolegiadooficial', 'COLEGIADO')
GO
INSERT INTO aux_busqueda_colegiados_sql (consulta_nombre, consulta_select, consulta_from, consulta_where, consulta_orderby, tipo) VALUES ('Traspaso SRC1', 'ccolegiado, ccolegiadooficial AS codigo, cccargos, noremesarsrc, src1', 'colegiados', 'conmusat=1 AND situacion=''Alta'' AND src1>0', 'ccolegiadooficial', 'COLEGIADO')
GO
INSERT INTO aux_busqueda_colegiados_sql (consulta_nombre, consulta_select, consulta_from, consulta_where, consulta_orderby, tipo) VALUES ('Traspaso SRC2', 'ccolegiado, ccolegiadooficial AS codigo, cccargos, noremesarsrc, src2', 'colegiados', 'conmusat=1 AND situacion=''Alta'' AND src2>0', 'ccolegiadooficial', 'COLEGIADO')
GO

-- An invoice of colegiado 1 and its collection line
INSERT INTO FACTVARIOSCUOTA2026 (numfact, codcolegiado, concepto, importe, fecha, remesaelectronica, iva, pagado, numcontrato, irpf, fvcformapago, fvccliente, fvcabono, fvccuentacontable, fvcnorma, fvcrectificada, departamento, proyecto, incluir347) VALUES (1, 1, 'Certificado colegial', 15, '2026-03-02', 0, 21, 0, 0, 0, 'Cargo Cuenta Bancaria', 0, 0, '70520000', '', 0, '01', 'GENERAL', 1)
GO
INSERT INTO remesas (rclavefactura, rlinea, rtipoorigen, rorigen, rorigenoficial, rcliente, rfechacreacion, rimporte, rconcepto1, rformapago, rnumremesa, rnum_vencimiento, rpagado, rpendiente, rremesaelectronica, rcobrocontabilizado, rdevolucion, rdevolucionpendiente, anulado, abono, rcuentasalida) VALUES (1, 'FACTVARIOSCUOTA2026', 'COBRO2', 1, '1001', 0, '2026-03-02', 18.15, 'FV26/1/1', 'Cargo Cuenta Bancaria', 0, 1, 0, 0, 0, 0, 0, 0, 0, 0, 'COLEGIO1')
GO
INSERT INTO form_cursos (cod_curso, nombre, areatematica, lugarimparticion, calendario, [precio colegiado], [precio no colegiado], preciootros, tipoactividad, tipoinscripcion, requisitos, codcsv) VALUES (1, 'Curso de prueba de seguridad en obra', 'SEGURIDAD', 'Sede colegial', 'Enero 2027', 100, 150, 0, 'CURSO', 'ABIERTA', '', '')
GO

-- MUSAAT tariff tables (fictitious coefficients)
INSERT INTO C_MUSAAT (ip, [to], tarifa, c, coeficienteredap, coeficientevisado) VALUES ('01', '01', 'A', 1.0, 0.5, 1.0)
GO
INSERT INTO KA_MUSAAT (ka, superficie) VALUES (1.0, 0)
GO
INSERT INTO KA_MUSAAT (ka, superficie) VALUES (0.9, 500)
GO
INSERT INTO KB_MUSAAT (kb, pem) VALUES (1.0, 0)
GO
INSERT INTO KB_MUSAAT (kb, pem) VALUES (0.9, 100000)
GO
INSERT INTO KB_MUSAAT (kb, pem) VALUES (0.8, 500000)
GO
INSERT INTO KRDS_MUSAAT (krds, pem) VALUES (1.0, 0)
GO
INSERT INTO CRDS_MUSAAT (crds, ip) VALUES (1.0, '01')
GO
INSERT INTO G_MUSAAT (primas) VALUES (50)
GO
INSERT INTO G_MUSAAT (primas) VALUES (100)
GO

-- Variables rows that the program's start reads (from helper "vars")

-- Variables rows read by the program's start (src/My/MyApplication.vb, MyApplication.CargarVariables),
-- from helper "vars". vnombre = the name of the member of module variables without "G_" (matched
-- case-insensitively). Text in vvalors, amounts in vvalord, integers and flags (0/1) in vvalori.
-- Paths in vvalors are relative to the program's folder (Application.StartupPath): the start joins them
-- with System.IO.Path.Combine, so an absolute value (X:\... or \\server\...) is also taken as it is.
-- Trailing backslash where the code appends a file or subfolder name directly; none where it adds "\".
-- CREATE TABLE Variables (vnombre nvarchar(100) NOT NULL PRIMARY KEY, vvalori int NULL, vvalorf datetime NULL, vvalors nvarchar(255) NULL, vvalord float NULL)
-- The start also reads the user named by the user setting My.Settings.Usuario (default 'ADMIN'):
-- SELECT Nombre, Email, NivelAdministrador, NivelContabilidad, NivelRemesas FROM Usuarios WHERE Usuario=@Usuario
-- CREATE TABLE usuarios (... usuario nvarchar(50), nombre nvarchar(255), email nvarchar(255), nivelAdministrador bit NULL, nivelContabilidad bit NULL, nivelRemesas bit NULL ...)
-- UPDATE usuarios SET nivelAdministrador = 1, nivelContabilidad = 1, nivelRemesas = 1 WHERE usuario = 'ADMIN'

-- The college and its two other companies (1 = college, 2 = agency, 3 = foundation)
INSERT INTO Variables (vnombre, vvalors) VALUES ('NombreColegio', 'COLEGIO OFICIAL DE APAREJADORES Y ARQUITECTOS TÉCNICOS DE MADRID')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('NombreColegio2', 'AGENCIA DE GESTIÓN DEL COLEGIO DE APAREJADORES DE MADRID')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('NombreColegio3', 'FUNDACIÓN DEL COLEGIO DE APAREJADORES DE MADRID')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('CIFColegio', 'Q2800001A')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('CIFColegio2', 'B28000002')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('CIFColegio3', 'G28000003')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('DireccionColegio', 'C/ Mayor, 1')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('DireccionColegio2', 'C/ Mayor, 1 - 2º')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('DireccionColegio3', 'C/ Mayor, 1 - 3º')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('CPColegio', '28001')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('CPColegio2', '28001')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('CPColegio3', '28001')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('PoblacionColegio', 'Madrid')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('PoblacionColegio2', 'Madrid')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('PoblacionColegio3', 'Madrid')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('ProvinciaColegio', 'MADRID')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('ProvinciaColegio2', 'MADRID')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('ProvinciaColegio3', 'MADRID')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('ProvinciaColegio_Prefijo', 'MA')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('Provincia_s', 'MADRID')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('nickColegio', 'BELLAREX')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('nickColegio2', 'AGENCIA')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('nickColegio3', 'FUNDACION')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('AT02_1', 'ES12000Q2800001A')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('AT02_2', 'ES34000B28000002')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('AT02_3', 'ES56000G28000003')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('PaginaWeb', 'http://127.0.0.1/csv')
GO

-- Folders and files (relative to the program's folder)
INSERT INTO Variables (vnombre, vvalors) VALUES ('PathReportsNET', 'reports\')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('PathReportsNET_temporales', 'datos\temp')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('HistoricosDiscos', 'datos\historicos\')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('FotosColegiados', 'datos\fotos\')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('Carpeta_EMAIL_Masivo', 'datos\email_masivo\')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('CarpetaFacturacionMasiva', 'datos\facturacion_masiva')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('PathContabilidad_ruta', 'datos\contabilidad\')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('PathContabilidad', 'datos\contabilidad\diario_colegio.txt')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('PathContabilidadFundacion', 'datos\contabilidad\diario_fundacion.txt')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('DiscoDiarioObmeVex', 'datos\contabilidad\diario_agencia.txt')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('PathContabilidad_Subcuentas', 'datos\contabilidad\subcuentas.txt')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('PathCarpetasColegiadoExtranet', 'datos\extranet\')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('PathExpedientesAntiguosWeb', 'datos\expedientes\')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('PathColegiados', 'datos\colegiados\')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('PathColegiadosWEB', 'datos\colegiados_web\')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('PathBDDhistorico', 'datos\historico_bdd\')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('RutaEntradaSalida', 'datos\registro')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('RutaEscaner', 'datos\escaner')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('PathErrores', 'datos\errores.txt')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('PathAccesos', 'datos\accesos.txt')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('SMS_erroresSMS', 'datos\erroresSMS.txt')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('PathCertificadoDigitalBELLAREX', 'datos\certificados\colegio.pfx')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('pass_Certificado_COAATIE', 'syveZo')
GO
-- The companion program's stand-in (stubs/Programas), built in the repository; the program's folder is bin\Debug\net48 of src or tests.
INSERT INTO Variables (vnombre, vvalors) VALUES ('galvatorV2', '..\..\..\..\stubs\Programas\bin\Debug\net10.0\syveZoV2.exe')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('PathgalvaTorAutentication', 'http://127.0.0.1/autenticacion.asp')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('RutaWeb', 'http://127.0.0.1/expediente.asp?id=')
GO

-- Fees and amounts
INSERT INTO Variables (vnombre, vvalord) VALUES ('IVA', 21)
GO
INSERT INTO Variables (vnombre, vvalord) VALUES ('DescuentoDigital', 10)
GO
INSERT INTO Variables (vnombre, vvalord) VALUES ('SuplementoGestionCobro', 4)
GO
INSERT INTO Variables (vnombre, vvalord) VALUES ('SuplementoGestionCobroMinimo', 6)
GO
INSERT INTO Variables (vnombre, vvalord) VALUES ('SuplementoNODigital', 0.1)
GO
INSERT INTO Variables (vnombre, vvalord) VALUES ('REDAP', 10)
GO
INSERT INTO Variables (vnombre, vvalord) VALUES ('CIT', 12)
GO
INSERT INTO Variables (vnombre, vvalord) VALUES ('DIP_Min', 30)
GO
INSERT INTO Variables (vnombre, vvalord) VALUES ('GestionesUrgentes', 25)
GO
INSERT INTO Variables (vnombre, vvalord) VALUES ('CoeficientePresupuestoColegial', 1)
GO
INSERT INTO Variables (vnombre, vvalord) VALUES ('GastosDevolucion', 3)
GO
INSERT INTO Variables (vnombre, vvalord) VALUES ('MAXIMO_IMPORTE_FACTURAR_AUTOMATIZACION', 3000)
GO

-- Accounting accounts
INSERT INTO Variables (vnombre, vvalors) VALUES ('contaCuotaColegial', '70500000')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('contaCuotaColegial_GO', '70500001')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('contaCuotaColegial_HI', '70500002')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('contaCuotaColegial_PA', '70500003')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('contaCuotaConsejo_GO', '70600001')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('contaCuotaConsejo_HI', '70600002')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('contaCuotaConsejo_PA', '70600003')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('contaCuotaConsejo_TE', '70600004')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('contaSRC', '70510000')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('SRC_CuentaContable', '70510000')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('Honorarios_CuentaContable', '70520000')
GO

-- Working mode, SEPA, timeouts, outside services (SMS_URL and VU_URL: the web services stand-in, stubs/Web)
INSERT INTO Variables (vnombre, vvalors) VALUES ('MODO_TRABAJO', 'COAAT')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('SEPA_CORE', 'CORE')
GO
INSERT INTO Variables (vnombre, vvalori) VALUES ('TimeOut', 300)
GO
INSERT INTO Variables (vnombre, vvalori) VALUES ('PUNTOCONTROL_B', 0)
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('SMS_PROVEEDOR', 'descomsms')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('SMS_Usuario', 'colegio')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('SMS_Pass', 'syveZo')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('SMS_ID', '1')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('SMS_REMITENTE', 'COLEGIO')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('SMS_URL', 'http://127.0.0.1:8088')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('VU_URL', 'http://127.0.0.1:8088')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('AUZALAN_Usuario', 'colegio.madrid')
GO
INSERT INTO Variables (vnombre, vvalors) VALUES ('AUZALAN_Pass', 'auzalan')
GO
-- The college's account at the Ventanilla Única web service
INSERT INTO coeficientes (nomcoef, valorcoef) VALUES ('VU_LOGIN', 'colegio')
GO
INSERT INTO coeficientes (nomcoef, valorcoef) VALUES ('VU_PASSWORD', 'syveZo')
GO
INSERT INTO coeficientes (nomcoef, valorcoef) VALUES ('VU_EMAIL', 'ventanilla@localhost')
GO
-- Incidences of contract 9102 in the old one-row-per-contract table (Administrador > Traspaso Incidencias copies them to CONTRATOSINCIDENCIAS2)
INSERT INTO contratosincidencias (iclave, ifechaincidencia, iincidencia1, iincidencia2) VALUES (9102, '2026-03-15', 'FALTA LA HOJA DE ENCARGO', 'FALTA EL ESTUDIO DE SEGURIDAD')
GO
-- An SMS sent to member 1001 (Administrador > logs > Histórico SMS lists it)
INSERT INTO historicosms (cod, agente, nombre, movil, mensaje, fecha, estado) VALUES ('1001', 'COLEGIADO', 'PRUEBA UNO, ANA', '600000001', 'Su visado está listo', '2026-10-01', 'ENVIADO')
GO

-- syveZo: colegio database (connection cnColegio), T-SQL as SQL Server holds it.
-- Tables and columns are the ones the program's code reads and writes; base rows at the end.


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
    cpddireccion nvarchar(255) NULL,
    cpdemail nvarchar(255) NULL,
    cpdtm nvarchar(255) NULL,
    cpdto nvarchar(255) NULL,
    cpdtp nvarchar(255) NULL,
    csituacion nvarchar(50) NULL,
    ctipopoliza nvarchar(50) NULL,
    cuenta_cargos nvarchar(50) NULL,
    cuentacontableacreedor nvarchar(50) NULL,
    cuentacontabledeudor nvarchar(50) NULL,
    cuota decimal(18,2) NULL,
    cuota_colegial decimal(18,2) NULL,
    cuota_colegial2 bit NULL,
    cuotabanco decimal(18,2) NULL,
    cuotacolegial bit NULL,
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
    src1 bit NULL,
    src2 bit NULL,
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
    wsactualizar bit NULL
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

CREATE TABLE contratadopor (
    cporcontrato int NOT NULL,
    cporpropietario int NOT NULL,
    porcentaje decimal(18,2) NULL,
    PRIMARY KEY (cporcontrato, cporpropietario)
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
    cchkredap bit NULL,
    cchkurgente bit NULL,
    cchkvo bit NULL,
    ccodigocsv nvarchar(50) NULL,
    ccodigoobra nvarchar(255) NULL,
    cctp bit NULL,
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
    pagado_tpv nvarchar(255) NULL,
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
    visar bit NULL,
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
    cporreferencia nvarchar(255) NULL,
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
    zur_ncontrato int NULL,
    zur_pol nvarchar(255) NULL,
    zur_tram nvarchar(255) NULL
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
    tipointervencionprofesional int NULL,
    tipoobra int NULL,
    usoedificio nvarchar(255) NULL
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

CREATE TABLE Normas (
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

CREATE TABLE sociedadcolegiados (
    codsociedad int NOT NULL,
    codcolegiado int NOT NULL,
    participacion decimal(18,2) NULL,
    PRIMARY KEY (codsociedad, codcolegiado)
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

CREATE TABLE Variables (
    vnombre nvarchar(100) NOT NULL PRIMARY KEY,
    vvalord float NULL,
    vvalorf datetime NULL,
    vvalori int NULL,
    vvalors nvarchar(max) NULL
)
GO

CREATE VIEW vtiposintervenciones AS SELECT idtiposintervenciones, descripcion, clase, clasetrabajo FROM tiposintervenciones
GO

CREATE VIEW vtiposobras AS SELECT idtiposobras, descripcion, clase FROM tiposobras
GO

-- ---------------------------------------------------------------------------
-- Base rows (fictitious data)
-- ---------------------------------------------------------------------------
INSERT INTO Variables (vnombre, vvalori) VALUES ('CalculandoCodigoVisado', 0)
GO
INSERT INTO pueblos (cp, poblacion, municipio, ayuntamiento, provincia, codigo_municipio, codigo_provincia) VALUES ('19001', 'GUADALAJARA', 'GUADALAJARA', 'GUADALAJARA', 'GUADALAJARA', '130', '19')
GO
INSERT INTO colegiados (ccolegiado, ccolegiadooficial, nombre, dni, direccion, cp, poblacion, provincia, situacion, csituacion, acreditado, conmusat, musaatplus, ctipopoliza, importecobertura, fechacolegiado, inhab_activo, incom_activo, sociedad) VALUES (1, '2001', 'PRUEBA INTERNO, JUAN', '00000004G', 'CALLE REAL 4', '19001', 'GUADALAJARA', 'GUADALAJARA', 'Alta', 'Ejerciente', 'Residente', 1, 'BASICA', 'A', 150000, '2012-01-15', 0, 0, 0)
GO
INSERT INTO tiposobras (idtiposobras, descripcion, clase) VALUES (1, 'Edificación de nueva planta', 'OBRA')
GO
INSERT INTO contratos (ncontrato, codexpediente, fechacontrato, clasetrabajo, cnewdireccion, emplazamiento, codpos, presupuesto, superficie, volumen, pemseguridad, cgmusaat, anulado, cestadodigital) VALUES (1, 'I-2026/0001', '2026-04-01', 'DIRECCION DE OBRA', 'CALLE REAL 40', 'CALLE REAL 40', '19001', 180000, 200, 600, 3000, 1, 0, 0)
GO
INSERT INTO contratoscolegiados (cncontrato, cccolegiado, porcentage) VALUES (1, 1, 100)
GO
INSERT INTO estadistica (encontrato, tipointervencionprofesional, tipoobra, clasepromotor, nedificios, nviviendas, supertotal) VALUES (1, 1, 1, 'A', 1, 2, 200)
GO
INSERT INTO tiposintervenciones (idtiposintervenciones, descripcion, clase, clasetrabajo) VALUES (1, 'Dirección de ejecución de obra', 'DEO', 'DIRECCION DE OBRA')
GO
INSERT INTO Normas (norma, descripcion, grupo, tarifa, tarifaregistro, tarifavisado) VALUES ('N1', 'Dirección de ejecución de obra', 'OBRA', 1.2, 30, 60)
GO
INSERT INTO Normas2026 (norma, descripcion, grupo, tarifa, tarifaregistro, tarifavisado) VALUES ('N1', 'Dirección de ejecución de obra', 'OBRA', 1.2, 30, 60)
GO
INSERT INTO aux_busqueda_contratos (nombrecamporeal, nombrecamporetocado, tipocampo, orden, tablas, [where]) VALUES ('contratos.CodExpediente', 'Expediente', 'Texto', 0, '', '')
GO
INSERT INTO aux_busqueda_contratos (nombrecamporeal, nombrecamporetocado, tipocampo, orden, tablas, [where]) VALUES ('contratos.Emplazamiento', 'Emplazamiento', 'Texto', 1, '', '')
GO
INSERT INTO aux_busqueda_contratos (nombrecamporeal, nombrecamporetocado, tipocampo, orden, tablas, [where]) VALUES ('colegiados.Nombre', 'Colegiado', 'Texto', 2, '', '')
GO
INSERT INTO C_MUSAAT (ip, [to], tarifa, c, coeficienteredap, coeficientevisado) VALUES ('01', '01', 'A', 1.0, 0.5, 1.0)
GO
INSERT INTO KB_MUSAAT (kb, pem) VALUES (1.0, 0)
GO
INSERT INTO KA_MUSAAT (ka, superficie) VALUES (1.0, 0)
GO
INSERT INTO KRDS_MUSAAT (krds, pem) VALUES (1.0, 0)
GO
INSERT INTO CRDS_MUSAAT (crds, ip) VALUES (1.0, '01')
GO

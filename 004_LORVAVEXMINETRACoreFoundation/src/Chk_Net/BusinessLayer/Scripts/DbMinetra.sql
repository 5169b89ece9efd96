-- DbMinetra database (the central one: projects, their users and groups, statistics, process
-- results and notifications): CONFIG_CORP.DbMinetraConnectionString. One batch, safe to run
-- again: each object is created only when missing.

-- Projects (CLS_ProjectInfo).
IF OBJECT_ID(N'ARK_PROYECTOS') IS NULL
CREATE TABLE ARK_PROYECTOS (
    CVE_ENC INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    FHA_ALTA DATETIME NULL,
    PROJECTID INT NULL,
    PROJECTKEY NVARCHAR(100) NULL,
    PROJECTCODE NVARCHAR(50) NULL,
    PROJECTNAME NVARCHAR(100) NULL,
    EBOOKDATABASE NVARCHAR(128) NULL,
    EBOOKPASSWORD NVARCHAR(255) NULL,
    EBOOKSERVER NVARCHAR(128) NULL,
    EBOOKUSER NVARCHAR(128) NULL,
    CONFIGDATABASE NVARCHAR(128) NULL,
    CONFIGPASSWORD NVARCHAR(255) NULL,
    CONFIGSERVER NVARCHAR(128) NULL,
    CONFIGUSER NVARCHAR(128) NULL,
    PASSWORDDATABASE NVARCHAR(128) NULL,
    PASSWORDPASSWORD NVARCHAR(255) NULL,
    PASSWORDSERVER NVARCHAR(128) NULL,
    PASSWORDUSER NVARCHAR(128) NULL,
    MINETRADATABASE NVARCHAR(128) NULL,
    MINETRAPASSWORD NVARCHAR(255) NULL,
    MINETRASERVER NVARCHAR(128) NULL,
    MINETRAUSER NVARCHAR(128) NULL,
    LICENSEOBJECTID NVARCHAR(100) NULL,
    LICENSESERIAL NVARCHAR(100) NULL,
    CONSECUTIVO INT NULL,
    EXE_VERSION NVARCHAR(50) NULL
)

IF OBJECT_ID(N'ARK_PERMISOS_PROYECTO') IS NULL
CREATE TABLE ARK_PERMISOS_PROYECTO (
    INICPW NVARCHAR(20) NOT NULL,
    CODIGO NVARCHAR(50) NOT NULL,
    PERMISO_ADMIN BIT NULL,
    PERMISO_USUARIO INT NULL
)

IF OBJECT_ID(N'ARK_BITACORA_ESTADISTICAS') IS NULL
CREATE TABLE ARK_BITACORA_ESTADISTICAS (
    Id INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    PROJECTCODE NVARCHAR(50) NULL,
    LOGIN NVARCHAR(50) NULL,
    TIPO INT NULL,
    MENSAJE NVARCHAR(MAX) NULL,
    MODULO NVARCHAR(100) NULL,
    FORMA NVARCHAR(100) NULL,
    ELEMENTO NVARCHAR(100) NULL,
    FECHA DATETIME NULL
)

-- Users, groups and positions of every project, as in the pass database (005 CLS_USUARIO,
-- CLS_GROUP, CLS_PUESTO), and the users brought in from a project (CLS_DBMINETRA).
IF OBJECT_ID(N'USUARIO') IS NULL
CREATE TABLE USUARIO (
    IDUSUARIO INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    CVEUSU NVARCHAR(20) NOT NULL,
    NOMBRE NVARCHAR(100) NULL,
    LOGIN NVARCHAR(50) NOT NULL,
    PASS NVARCHAR(255) NULL,
    EMAIL NVARCHAR(100) NULL,
    CVEPTO INT NULL,
    NIVELUS INT NULL,
    DIAINI INT NULL,
    DIAFIN INT NULL,
    DIAS NVARCHAR(7) NULL,
    HORAINI DATETIME NULL,
    HORAFIN DATETIME NULL,
    CVECIA NVARCHAR(50) NULL,
    cveJefe INT NULL,
    useEmail BIT NULL
)

IF OBJECT_ID(N'GRUPO') IS NULL
CREATE TABLE GRUPO (
    ID_GRUP INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    GROUP_CODE NVARCHAR(50) NOT NULL,
    DESCRIPCION NVARCHAR(100) NULL,
    LOGIC NVARCHAR(50) NULL,
    PROJECT_ID INT NULL,
    LICENSE_SERIAL NVARCHAR(100) NULL
)

IF OBJECT_ID(N'GruposUsuarios') IS NULL
CREATE TABLE GruposUsuarios (
    IdGrupo INT NOT NULL,
    IdUsuario INT NOT NULL,
    IdUsuarioA INT NULL
)

IF OBJECT_ID(N'PUESTO') IS NULL
CREATE TABLE PUESTO (
    ID_PUES INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    CLAVE NVARCHAR(20) NULL,
    DESCRIPCION NVARCHAR(100) NULL,
    NIVEL INT NULL,
    DIAINI INT NULL,
    DIAFIN INT NULL,
    DIAS NVARCHAR(7) NULL,
    HORAINI DATETIME NULL,
    HORAFIN DATETIME NULL,
    LICENSE_SERIAL NVARCHAR(100) NULL
)

IF OBJECT_ID(N'RELACION_IMPORTACION') IS NULL
CREATE TABLE RELACION_IMPORTACION (
    Id INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    INICIALES NVARCHAR(20) NULL,
    IDUSUARIO INT NULL,
    IDRELACION INT NULL,
    IDOPERATOR INT NULL,
    PROJECT_ID INT NULL,
    LICENSE_SERIAL NVARCHAR(100) NULL
)

-- The client configuration kept centrally (CLS_WelraviaConfigurationInfo).
IF OBJECT_ID(N'CONFIG99') IS NULL
CREATE TABLE CONFIG99 (
    Id INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ClientName NVARCHAR(100) NULL,
    UserName NVARCHAR(100) NULL,
    Image VARBINARY(MAX) NULL,
    ImageName NVARCHAR(255) NULL,
    LogoFileData VARBINARY(MAX) NULL,
    LogoFileName NVARCHAR(255) NULL,
    SmtpServer NVARCHAR(100) NULL,
    SmtpPort INT NULL,
    SmtpLogin NVARCHAR(100) NULL,
    SmtpPass NVARCHAR(255) NULL,
    SmtpSSL BIT NULL,
    SendStatistics BIT NULL,
    BackupFrecuency INT NULL,
    CultureFormat NVARCHAR(20) NULL,
    Theme NVARCHAR(50) NULL,
    Use_training_project BIT NULL,
    Last_production_project INT NULL,
    Existing_Account_Option INT NULL
)

-- 010 CLS_ResultadoProceso_DAL: process results and their detail rows.
IF OBJECT_ID(N'RESULTADOPROCESO') IS NULL
CREATE TABLE RESULTADOPROCESO (
    Id INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    fecha_insercion DATETIME NULL,
    usuario_insercion NVARCHAR(50) NULL,
    fecha_actualizacion DATETIME NULL,
    usuario_actualizacion NVARCHAR(50) NULL,
    ExecutionKey NVARCHAR(100) NULL,
    ProcessCode NVARCHAR(50) NULL,
    Caption NVARCHAR(255) NULL,
    Description NVARCHAR(MAX) NULL,
    AttachedFiles NVARCHAR(MAX) NULL,
    Data0 NVARCHAR(MAX) NULL,
    Data1 NVARCHAR(MAX) NULL,
    Data2 NVARCHAR(MAX) NULL,
    Data3 NVARCHAR(MAX) NULL,
    Data4 NVARCHAR(MAX) NULL,
    Data5 NVARCHAR(MAX) NULL,
    Data6 NVARCHAR(MAX) NULL,
    Data7 NVARCHAR(MAX) NULL,
    Data8 NVARCHAR(MAX) NULL,
    Data9 NVARCHAR(MAX) NULL,
    StartDate DATETIME NULL,
    EndDate DATETIME NULL,
    SuccessExecution BIT NULL,
    ProjectId INT NULL
)

IF OBJECT_ID(N'RESULTADOPROCESODETALLE') IS NULL
CREATE TABLE RESULTADOPROCESODETALLE (
    Id INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ResultadoProcesoId INT NULL,
    fecha_insercion DATETIME NULL,
    usuario_insercion NVARCHAR(50) NULL,
    fecha_actualizacion DATETIME NULL,
    usuario_actualizacion NVARCHAR(50) NULL,
    ExecutionKey NVARCHAR(100) NULL,
    Data0 NVARCHAR(MAX) NULL,
    Data1 NVARCHAR(MAX) NULL,
    Data2 NVARCHAR(MAX) NULL,
    Data3 NVARCHAR(MAX) NULL,
    Data4 NVARCHAR(MAX) NULL,
    Data5 NVARCHAR(MAX) NULL,
    Data6 NVARCHAR(MAX) NULL,
    Data7 NVARCHAR(MAX) NULL,
    Data8 NVARCHAR(MAX) NULL,
    Data9 NVARCHAR(MAX) NULL,
    Data10 NVARCHAR(MAX) NULL,
    Data11 NVARCHAR(MAX) NULL,
    Data12 NVARCHAR(MAX) NULL,
    Data13 NVARCHAR(MAX) NULL,
    Data14 NVARCHAR(MAX) NULL,
    Data15 NVARCHAR(MAX) NULL,
    Data16 NVARCHAR(MAX) NULL,
    Data17 NVARCHAR(MAX) NULL,
    Data18 NVARCHAR(MAX) NULL,
    Data19 NVARCHAR(MAX) NULL
)

-- 004 CLS_ProductoSatelliteBAL: the products the store installed in each project (ProjectId),
-- with the columns of the project's book ProductosSatelite.
IF OBJECT_ID(N'ProductosSatelite') IS NULL
CREATE TABLE ProductosSatelite (
    Id INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ProjectId INT NULL,
    Name NVARCHAR(100) NULL,
    Version NVARCHAR(50) NULL,
    Description NVARCHAR(500) NULL,
    URL NVARCHAR(500) NULL,
    ExeFile NVARCHAR(260) NULL,
    Icon NVARCHAR(260) NULL,
    ExpirationDate DATETIME NULL,
    InstallationDate DATETIME NULL,
    ProductLicense NVARCHAR(100) NULL,
    TipoInstalacion INT NULL,
    ProductosPorBloquear NVARCHAR(1000) NULL,
    URLBoletin NVARCHAR(500) NULL
)

-- 010 CLS_Notificacion_DAL: notifications, their log, and the procedure that logs one.
IF OBJECT_ID(N'ciNotificaciones') IS NULL
CREATE TABLE ciNotificaciones (
    Notificaciones_Id INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Notificaciones_CodigoEmpresa NVARCHAR(50) NULL,
    Notificaciones_Codigo NVARCHAR(50) NOT NULL,
    Notificaciones_CodigoProceso NVARCHAR(50) NULL,
    Notificaciones_Nombre NVARCHAR(100) NULL,
    Notificaciones_Descripcion NVARCHAR(255) NULL,
    Notificaciones_MetodoEnvio NVARCHAR(20) NULL,
    Notificaciones_NombrePlantillaEmail NVARCHAR(100) NULL,
    Notificaciones_VariableId INT NULL,
    Notificaciones_AdjuntarResultado BIT NULL,
    Notificaciones_CampoTablaBd NVARCHAR(MAX) NULL,
    Notificaciones_RemitenteEmail NVARCHAR(100) NULL,
    Notificaciones_ReglaEnvio NVARCHAR(MAX) NULL,
    Notificaciones_NumeroCamposMostrar INT NULL,
    Notificaciones_CampoTablaBdDetalle NVARCHAR(MAX) NULL,
    Notificaciones_CampoGrupoDetalle NVARCHAR(255) NULL
)

IF OBJECT_ID(N'ciNotificaciones_log') IS NULL
CREATE TABLE ciNotificaciones_log (
    Id INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Fecha DATETIME NOT NULL DEFAULT GETDATE(),
    Notificaciones_Id INT NOT NULL,
    Notificaciones_CodigoEmpresa NVARCHAR(50) NULL,
    Notificaciones_Codigo NVARCHAR(50) NOT NULL,
    Notificaciones_CodigoProceso NVARCHAR(50) NULL,
    Notificaciones_Nombre NVARCHAR(100) NULL,
    Notificaciones_Descripcion NVARCHAR(255) NULL,
    Notificaciones_MetodoEnvio NVARCHAR(20) NULL,
    Notificaciones_NombrePlantillaEmail NVARCHAR(100) NULL,
    Notificaciones_VariableId INT NULL,
    Notificaciones_AdjuntarResultado BIT NULL,
    Notificaciones_CampoTablaBd NVARCHAR(MAX) NULL,
    Notificaciones_RemitenteEmail NVARCHAR(100) NULL,
    Notificaciones_ReglaEnvio NVARCHAR(MAX) NULL,
    Notificaciones_NumeroCamposMostrar INT NULL,
    Notificaciones_CampoTablaBdDetalle NVARCHAR(MAX) NULL,
    Notificaciones_CampoGrupoDetalle NVARCHAR(255) NULL
)

-- The DbMinetra reads of 010 CLS_Notificacion_DAL by code (GetId, GetAllNotificacion) name the
-- notifications by their book name.
IF OBJECT_ID(N'Notificaciones') IS NULL
EXEC (N'CREATE VIEW Notificaciones AS SELECT * FROM ciNotificaciones')

IF OBJECT_ID(N'ciNotificaciones_log_Crear') IS NULL
EXEC (N'CREATE PROCEDURE ciNotificaciones_log_Crear @Notificaciones_Id INT AS
BEGIN
    INSERT INTO ciNotificaciones_log (Notificaciones_Id, Notificaciones_CodigoEmpresa, Notificaciones_Codigo, Notificaciones_CodigoProceso,
        Notificaciones_Nombre, Notificaciones_Descripcion, Notificaciones_MetodoEnvio, Notificaciones_NombrePlantillaEmail,
        Notificaciones_VariableId, Notificaciones_AdjuntarResultado, Notificaciones_CampoTablaBd, Notificaciones_RemitenteEmail,
        Notificaciones_ReglaEnvio, Notificaciones_NumeroCamposMostrar, Notificaciones_CampoTablaBdDetalle, Notificaciones_CampoGrupoDetalle)
    SELECT Notificaciones_Id, Notificaciones_CodigoEmpresa, Notificaciones_Codigo, Notificaciones_CodigoProceso,
        Notificaciones_Nombre, Notificaciones_Descripcion, Notificaciones_MetodoEnvio, Notificaciones_NombrePlantillaEmail,
        Notificaciones_VariableId, Notificaciones_AdjuntarResultado, Notificaciones_CampoTablaBd, Notificaciones_RemitenteEmail,
        Notificaciones_ReglaEnvio, Notificaciones_NumeroCamposMostrar, Notificaciones_CampoTablaBdDetalle, Notificaciones_CampoGrupoDetalle
    FROM ciNotificaciones WHERE Notificaciones_Id = @Notificaciones_Id
END')

-- The system configuration (CoreFoundation Welravia DataLayer.CLS_CONFIG99, for CLS_ClientConfiguration):
-- the general row (no UserName) and one row per user with its own settings. Columns from
-- CLS_WelraviaConfigurationInfo.FieldName; RespAvisos 1 when backups are notified.
CREATE TABLE Welravia_Configuration (
    Id INT IDENTITY(1,1) PRIMARY KEY,
    Nombre NVARCHAR(150) NULL,
    Direccion NVARCHAR(150) NULL,
    Empresa NVARCHAR(150) NULL,
    NombreImg NVARCHAR(150) NULL,
    Imagen VARBINARY(MAX) NULL,
    SmtpServer NVARCHAR(100) NULL,
    SmtpPort INT NULL,
    SmtpLogin NVARCHAR(50) NULL,
    SmtpPass NVARCHAR(50) NULL,
    SmtpSSL BIT NULL,
    AdminEmail NVARCHAR(300) NULL,
    RespAvisos INT NULL,
    RespDias INT NULL,
    RespDirect NVARCHAR(100) NULL,
    BackupFrecuency INT NULL,
    LogoFileName NVARCHAR(500) NULL,
    LogoFileData VARBINARY(MAX) NULL,
    IsProxy BIT NULL,
    ProxyServer NVARCHAR(100) NULL,
    ProxyPort INT NULL,
    ProxyDomain NVARCHAR(100) NULL,
    ProxyLogin NVARCHAR(50) NULL,
    ProxyPass NVARCHAR(50) NULL,
    IsTraining BIT NULL,
    LastProductionProjectId INT NULL,
    OptionTypeId INT NULL,
    UserName NVARCHAR(50) NULL,
    CultureFormat NVARCHAR(50) NULL,
    Theme NVARCHAR(100) NULL,
    BitacoraDays INT NULL,
    BitacoraStorage INT NULL
)
GO

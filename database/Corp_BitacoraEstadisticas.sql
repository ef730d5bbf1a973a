-- The usage statistics of the activity log (CoreFoundation Corp.BusinessLayer.CLS_BitacoraEstadisticas_BAL).
-- Columns from CLS_BitacoraEstadisticas_Info.FieldName; Enviado and SendAttempts tell whether it was sent.
CREATE TABLE Corp_BitacoraEstadisticas (
    Id INT IDENTITY(1,1) PRIMARY KEY,
    UserBita INT NOT NULL,
    FhaBita DATETIME NOT NULL,
    TipoBita INT NOT NULL,
    DescBita NVARCHAR(MAX) NULL,
    NetBita NVARCHAR(100) NULL,
    ModuBita NVARCHAR(100) NULL,
    FormBita NVARCHAR(100) NULL,
    UsriniBita NVARCHAR(20) NULL,
    ElmtBita INT NULL,
    ProjectId INT NULL,
    Enviado BIT NOT NULL,
    Version NVARCHAR(100) NULL,
    SendAttempts INT NOT NULL,
    UsrNameBita NVARCHAR(50) NULL,
    License NVARCHAR(100) NULL
)
GO

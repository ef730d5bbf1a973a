-- The activity log (CoreFoundation Welravia DataLayer.CLS_Bitacora). Columns from
-- CLS_BitacoraInfo.FieldName; TipoBita is CLS_BitacoraInfo.eType, ElmtBita eMinetraElement.
CREATE TABLE Welravia_Bitacora (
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
    Version NVARCHAR(100) NULL,
    UsrNameBita NVARCHAR(50) NULL
)
GO

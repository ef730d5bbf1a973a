-- The option types (CoreFoundation Welravia DataLayer.CLS_EXEC02, for CLS_OptionType): name, path and
-- icon. Columns from CLS_OptionTypeInfo.FieldName.
CREATE TABLE EXEC02 (
    Id INT IDENTITY(1,1) PRIMARY KEY,
    tipo02 NVARCHAR(100) NOT NULL,
    ruta02 NVARCHAR(255) NULL,
    icon02 NVARCHAR(255) NULL
)
GO

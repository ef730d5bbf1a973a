-- The menu options that ribbon items open (CoreFoundation Welravia DataLayer.CLS_RibbonConfiguration:
-- GetOptionMenu, GetUnassignedOptionMenu), by program and description.
CREATE TABLE Welravia_OptionMenu (
    Id INT IDENTITY(1,1) PRIMARY KEY,
    ProgramaId INT NULL,
    ProgramCode NVARCHAR(50) NULL,
    MenuItemDescription NVARCHAR(255) NULL
)
GO

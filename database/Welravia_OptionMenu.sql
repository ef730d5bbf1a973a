-- The menu options that ribbon items open (CoreFoundation Welravia DataLayer.CLS_RibbonConfiguration:
-- GetOptionMenu, GetUnassignedOptionMenu), by program and description. The description is the second
-- column: the business GetMenuOptionId finds an option by its name in column 1 of GetOptionMenu.
CREATE TABLE Welravia_OptionMenu (
    Id INT IDENTITY(1,1) PRIMARY KEY,
    MenuItemDescription NVARCHAR(255) NULL,
    ProgramaId INT NULL,
    ProgramCode NVARCHAR(50) NULL
)
GO

-- The ribbon menu tree (CoreFoundation Welravia DataLayer.CLS_RibbonConfiguration): pages (ItemType 2),
-- their groups (3) and the groups' items (5), each under its ParentId (0 for a page).
CREATE TABLE Welravia_RibbonConfiguration (
    Id INT IDENTITY(1,1) PRIMARY KEY,
    ParentId INT NOT NULL,
    Descripcion NVARCHAR(255) NULL,
    MenuOptionId INT NULL,
    [Order] INT NOT NULL,
    ItemType INT NOT NULL,
    ProgramCode NVARCHAR(50) NULL
)
GO

-- Menu item rights (CoreFoundation Welravia DataLayer.CLS_MenuPermitions): Tipo U for a user (Clave its
-- initials), P for a position, G for a group (Clave their codes); Permiso 1 when the item may be used.
CREATE TABLE Welravia_MenuPermitions (
    Id INT IDENTITY(1,1) PRIMARY KEY,
    Tipo CHAR(1) NOT NULL,
    Clave NVARCHAR(50) NOT NULL,
    ItemId INT NOT NULL,
    Permiso BIT NOT NULL
)
GO

-- The ribbon's item types (CoreFoundation Welravia DataLayer.CLS_RibbonConfiguration.PageAlreadyExists).
CREATE TABLE Welravia_ItemType (
    Id INT PRIMARY KEY,
    Descripcion NVARCHAR(50) NOT NULL
)
GO
INSERT INTO Welravia_ItemType (Id, Descripcion) VALUES (2, 'Página'), (3, 'Grupo'), (5, 'Opción')
GO

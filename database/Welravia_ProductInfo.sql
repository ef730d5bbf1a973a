-- The installed product's version (CoreFoundation Welravia DataLayer.CLS_ProductInfo), one row.
CREATE TABLE Welravia_ProductInfo (
    Id INT IDENTITY(1,1) PRIMARY KEY,
    WelraviaVersion NVARCHAR(50) NULL
)
GO

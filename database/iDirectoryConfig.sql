-- The header table of the internal book iDirectoryConfig, a fixed table (CoreFoundation eBOOK
-- DataLayer.InternalBooks.CLS_ContactDirectoryConfigDAL, for BusinessLayer.InternalBooks.
-- CLS_ContactDirectoryConfigBAL): one row per contact directory and the book of its contacts (BookId).
-- Columns from CLS_ContactDirectoryConfigInfo.FieldName. The book is registered in CONF_BLOQ under its
-- name, with this table.
CREATE TABLE iDirectoryConfig (
    NUM_DOC INT IDENTITY(1,1) PRIMARY KEY,
    Code NVARCHAR(50),
    Name NVARCHAR(100),
    Description NVARCHAR(500),
    BookId INT,
    IsPublic BIT
)
GO
INSERT INTO CONF_BLOQ (Name, Description, Status, IsInternalBook, HeaderTableName)
VALUES ('iDirectoryConfig', 'Configuracion de Directorios', 0, 1, 'iDirectoryConfig')
GO

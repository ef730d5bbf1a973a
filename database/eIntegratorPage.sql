-- The tables of the internal book eIntegratorPage, fixed tables (CoreFoundation eBOOK
-- DataLayer.InternalBooks.CLS_IntegratorPage_DAL.GetPages): the integrator's pages (tabs), one row per
-- page of a configuration (ConfigurationKey), and in eIntegratorPageDet the field relations of each
-- page, joined by RowId. Columns from CLS_IntegratorPage_Info.FieldNames; RelationType and PageType as
-- its enums. The book is registered in CONF_BLOQ under its name, with these tables.
CREATE TABLE eIntegratorPage (
    NUM_DOC INT IDENTITY(1,1) PRIMARY KEY,
    RowId UNIQUEIDENTIFIER,
    ConfigurationKey NVARCHAR(50),
    Name NVARCHAR(100),
    Description NVARCHAR(255),
    RelationType INT,
    OrderIndex INT,
    PageType INT,
    BookName NVARCHAR(100),
    ViewKey NVARCHAR(100),
    ReportKey NVARCHAR(100)
)
GO
CREATE TABLE eIntegratorPageDet (
    idDet INT IDENTITY(1,1) PRIMARY KEY,
    RowId UNIQUEIDENTIFIER,
    ParentFieldName NVARCHAR(100),
    FieldName NVARCHAR(100)
)
GO
INSERT INTO CONF_BLOQ (Name, Description, Status, IsInternalBook, HeaderTableName, DetailTableName)
VALUES ('eIntegratorPage', 'Pestañas del integrador', 0, 1, 'eIntegratorPage', 'eIntegratorPageDet')
GO

-- The fields of a template that a book's tables hold, by section (CoreFoundation eBOOK DataLayer
-- CLS_Template.CheckRelatedBookStruct). Columns from the given SQL.
CREATE TABLE CE02PLANTILLAS (
    CODPLANTILLAS INT IDENTITY(1,1) PRIMARY KEY,
    CVE_DOC INT,
    CVE_BLOQ INT,
    SECCION NVARCHAR(10),
    CAMPO NVARCHAR(128)
)
GO

-- The fields of a template that a book's tables hold, by section (CoreFoundation eBOOK DataLayer
-- CLS_Template.CheckRelatedBookStruct). Columns from the given SQL, which compares SECCION and CAMPO
-- with numbers.
CREATE TABLE CE02PLANTILLAS (
    CODPLANTILLAS INT IDENTITY(1,1) PRIMARY KEY,
    CVE_DOC INT,
    CVE_BLOQ INT,
    SECCION INT,
    CAMPO INT
)
GO

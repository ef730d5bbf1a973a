-- Templates and views (CoreFoundation eBOOK DataLayer CLS_CONF_DOC, its CLS_Template and CLS_VIEW:
-- GetLastLetter, FindBy, SimpleHelp_FindBy, the views' help tables). Columns from the given SQL;
-- TIPO_DOC 1 marks a view (CLS_VIEW.TIPO_VISTA), ESTATUS 'A' an active row.
CREATE TABLE CE01DOCS (
    CVE_DOC INT IDENTITY(1,1) PRIMARY KEY,
    DESC_DOC NVARCHAR(255),
    ALTO_PNLENC INT,
    COMMON_TEMPLATE INT,
    CVE_BLOQ INT,
    ESTATUS NCHAR(1),
    PLANTILLA_PADRE INT,
    REPORTE NVARCHAR(255),
    TIPO_DOC INT,
    ULT_ACC NVARCHAR(50),
    ULT_PASW NVARCHAR(10),
    VERSION NVARCHAR(50)
)
GO

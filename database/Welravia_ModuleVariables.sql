-- The variables of each module (CoreFoundation Welravia CLS_ModuleVariablesDAL), one per module and
-- variable name. Columns from CLS_ModuleVariablesInfo.FieldName.
CREATE TABLE Welravia_ModuleVariables (
    MODULE_NAME NVARCHAR(100) NOT NULL,
    VAR_NAME NVARCHAR(100) NOT NULL,
    VAR_DESC NVARCHAR(255) NULL,
    VAR_TYPE NVARCHAR(50) NULL,
    CREATE_DATE DATETIME NULL,
    VAR_MODE NVARCHAR(50) NULL
)
GO

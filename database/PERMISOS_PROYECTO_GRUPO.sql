-- The projects each user group may open, PERMIT 1 when it may (CoreFoundation ABCP
-- CLS_ProjectPermitGroup). Columns from CORP CLS_ProjectGroupPermission_Info.FieldName.
CREATE TABLE PERMISOS_PROYECTO_GRUPO (
    NUM_DOC INT IDENTITY(1,1) PRIMARY KEY,
    PROJECT_CODE VARCHAR(50) NOT NULL,
    GROUP_CODE VARCHAR(50) NOT NULL,
    PERMIT BIT NOT NULL,
    LICENSE NVARCHAR(255)
)
GO

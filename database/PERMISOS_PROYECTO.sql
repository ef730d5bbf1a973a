-- The projects each user (INICIALES) may open, PERMIT 1 when it may; PROJECTKEY holds the project's
-- id (CoreFoundation ABCP CLS_ProjectPermit). Columns from CORP CLS_ProjectPermission_Info.FieldName.
CREATE TABLE PERMISOS_PROYECTO (
    NUM_DOC INT IDENTITY(1,1) PRIMARY KEY,
    PROJECTKEY VARCHAR(50) NOT NULL,
    INICIALES VARCHAR(50) NOT NULL,
    PERMIT BIT NOT NULL,
    LICENSE NVARCHAR(255),
    NIVEL INT,
    REPLICATED BIT
)
GO

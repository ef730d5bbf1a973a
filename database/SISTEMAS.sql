-- The systems (subsystems) (CoreFoundation ABCP CLS_System: GetEntityObject, Save). Columns from
-- CLS_SystemInfo.FieldName.
CREATE TABLE SISTEMAS (
    ID INT IDENTITY(1,1) PRIMARY KEY,
    CVESIS99 NVARCHAR(50) NOT NULL,
    DESSIS99 NVARCHAR(255),
    DIRTRA99 NVARCHAR(255)
)
GO

-- The permissions of each system, by index within the system (CoreFoundation ABCP CLS_Permission:
-- GetEntityObject, Save, CreateSystemPermission). Columns from CLS_PermissionInfo.FieldName.
CREATE TABLE PERMISOS (
    ID INT IDENTITY(1,1) PRIMARY KEY,
    PERMISO INT NOT NULL,
    DESPERMIT NVARCHAR(255),
    CVESIST INT NOT NULL
)
GO

-- The applications that each user group may use, Permiso 1 when it may (EVRERA
-- Classes.CLS_ITEM_PERMITS: GetMenuOptionPermissions).
CREATE TABLE PERMISOS_APLICACIONES_ITEMS_GRUPO (
    Grupo VARCHAR(50) NOT NULL,
    Aplicacion VARCHAR(50) NOT NULL,
    Permiso BIT NOT NULL
)
GO

-- Menu options that each user group may use (EVRERA Classes.CLS_ITEM_PERMITS: SavePermissions,
-- GetMenuOptionGroupPermissions). Tipo is the item's type, Item its code.
CREATE TABLE PERMISOS_MENUOPCION_GRUPO (
    Grupo VARCHAR(50) NOT NULL,
    Tipo VARCHAR(2) NOT NULL,
    Item VARCHAR(50) NOT NULL
)
GO

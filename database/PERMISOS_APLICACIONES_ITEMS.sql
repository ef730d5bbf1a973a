-- The items of each application (EVRERA Classes.CLS_ITEM_PERMITS: GetMenuOptionPermissions). Tipo is
-- the item's type, Item its code; an item of Tipo 'O' is compared by its code instead of its type.
CREATE TABLE PERMISOS_APLICACIONES_ITEMS (
    Aplicacion VARCHAR(50) NOT NULL,
    Tipo VARCHAR(2) NOT NULL,
    Item VARCHAR(50) NOT NULL
)
GO

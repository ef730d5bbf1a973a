-- The menu options (EVRERA Classes.CLS_ITEM_PERMITS: GetMenuOptionPermissions).
CREATE TABLE ITEMS_MENUSOPCION (
    Menu_Opcion VARCHAR(50) NOT NULL
)
GO

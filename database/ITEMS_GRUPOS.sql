-- The user groups that have items (EVRERA Classes.CLS_ITEM_PERMITS: GetMenuOptionPermissions).
CREATE TABLE ITEMS_GRUPOS (
    Grupo VARCHAR(50) NOT NULL
)
GO

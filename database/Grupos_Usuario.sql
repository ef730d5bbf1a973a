-- The groups each user belongs to (EVRERA Classes.CLS_ITEM_PERMITS: GetMenuOptionPermissions).
CREATE TABLE Grupos_Usuario (
    Usuario VARCHAR(50) NOT NULL,
    Grupo VARCHAR(50) NOT NULL
)
GO

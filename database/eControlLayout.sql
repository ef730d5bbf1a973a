-- The header table of the internal book eControlLayout, a fixed table (CoreFoundation eBOOK
-- BusinessLayer.InternalBooks.CLS_eControlLayout_BAL, DataLayer.InternalBooks.CLS_eControlLayout_DAL):
-- one layout per form, layout and extra key, the default one (IsDefault 1) or a user's (UserLogin).
-- Columns from the DAL. The book is registered in CONF_BLOQ under its name, with this table.
CREATE TABLE eControlLayout (
    Id INT IDENTITY(1,1) PRIMARY KEY,
    FormName NVARCHAR(255),
    LayoutName NVARCHAR(255),
    ExtraKey NVARCHAR(255),
    LayoutXml NVARCHAR(MAX),
    IsDefault BIT,
    UserLogin NVARCHAR(50),
    last_refresh_date DATETIME
)
GO
INSERT INTO CONF_BLOQ (Name, Description, Status, IsInternalBook, HeaderTableName)
VALUES ('eControlLayout', 'Administración de layout estándar y de usuario para controles', 0, 1, 'eControlLayout')
GO

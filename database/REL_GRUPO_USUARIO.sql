-- The groups each user belongs to (CoreFoundation ABCP.DataLayer.CLS_RelGroupUser). Columns from
-- ABCP.EntityObjects.CLS_RelGroupUserInfo.FieldName; LICENSE is the licence a super user's link was
-- made under (CLS_SuperUser.Save).
CREATE TABLE REL_GRUPO_USUARIO (
    Id INT IDENTITY(1,1) PRIMARY KEY,
    Group_Id INT NOT NULL,
    User_Id INT NOT NULL,
    Status INT NOT NULL,
    Create_Date DATETIME NOT NULL,
    Create_User INT NOT NULL,
    LICENSE NVARCHAR(100) NULL
)
GO

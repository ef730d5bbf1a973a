-- The user groups (CoreFoundation ABCP.DataLayer.CLS_RelGroupUser). Group 1 is the administrators'
-- group: CLS_User.CreateAdminUser links to it by Id, CLS_SuperUser.CreateSuperUser by its Clave.
CREATE TABLE GRUPOS (
    Id INT IDENTITY(1,1) PRIMARY KEY,
    Clave VARCHAR(20) NOT NULL,
    Descripcion NVARCHAR(100) NOT NULL
)
GO
INSERT INTO GRUPOS (Clave, Descripcion) VALUES ('ADMIN', 'Administradores')
GO

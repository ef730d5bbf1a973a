-- The key columns of the virtual books with their source (CoreFoundation eBOOK DataLayer CLS_BookVirtual,
-- CLS_Conf_TransfVirtual): UCve_bloq is the book's Id in CONF_BLOQ; UseFile 1 reads the table WorkSheet of
-- the MS Access file FileName, else the table UDatabase.UTableSchema.UTable through the procedure
-- UStoredProcedure that GenerateStoredProcedure writes.
CREATE TABLE CONF_TRANSFVIRTUAL (
    Id INT IDENTITY(1,1) PRIMARY KEY,
    UCve_bloq INT NOT NULL,
    UKeyCol NVARCHAR(128),
    UServidor NVARCHAR(128),
    UDatabase NVARCHAR(128),
    UTableSchema NVARCHAR(128),
    UTable NVARCHAR(128),
    UUsuario NVARCHAR(128),
    UPassword NVARCHAR(128),
    UStoredProcedure NVARCHAR(128),
    UseFile INT,
    FileName NVARCHAR(255),
    WorkSheet NVARCHAR(128)
)
GO

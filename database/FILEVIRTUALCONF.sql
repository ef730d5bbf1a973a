-- The columns of the virtual books (CoreFoundation eBOOK DataLayer CLS_BookVirtual, CLS_FileVirtualConf):
-- Cve_Bloq is the book's Id in CONF_BLOQ, Nom_Col the column in the book's header table, Org_Col the
-- column in the source; Inc_Col, Key_Col and Tip_Col hold the lp literals that the business layer gives.
CREATE TABLE FILEVIRTUALCONF (
    Id INT IDENTITY(1,1) PRIMARY KEY,
    Cve_Bloq INT NOT NULL,
    Des_Bloq NVARCHAR(100),
    Hoja_Trabajo NVARCHAR(128),
    Id_Doc INT,
    Inc_Col NVARCHAR(50),
    Key_Col NVARCHAR(50),
    Nom_Col NVARCHAR(128),
    Org_Col NVARCHAR(128),
    Tip_Col NVARCHAR(50),
    Ult_Archivo NVARCHAR(255),
    Ult_Import DATETIME
)
GO

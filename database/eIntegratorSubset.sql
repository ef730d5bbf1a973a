-- The header table of the internal book eIntegratorSubset, a fixed table (CoreFoundation eBOOK
-- DataLayer.InternalBooks.CLS_IntegratorSubset_DAL.GetSubsets): the subsets of each integrator
-- configuration (ConfigurationKey). Columns from CLS_IntegratorSubset_Info.FieldNames. The book is
-- registered in CONF_BLOQ under its name, with this table.
CREATE TABLE eIntegratorSubset (
    NUM_DOC INT IDENTITY(1,1) PRIMARY KEY,
    ConfigurationKey NVARCHAR(50),
    SubsetKey NVARCHAR(50),
    SubsetName NVARCHAR(100)
)
GO
INSERT INTO CONF_BLOQ (Name, Description, Status, IsInternalBook, HeaderTableName)
VALUES ('eIntegratorSubset', 'Subconjuntos del integrador', 0, 1, 'eIntegratorSubset')
GO

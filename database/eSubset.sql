-- The header table of the internal book eSubset, a fixed table (CoreFoundation eBOOK
-- DataLayer.InternalBooks.CLS_SubSet_DAL, under BusinessLayer.InternalBooks.CLS_SubSet): one subset
-- configuration per row, found by its Code; its source (SourceType as CLS_SubsetInfo.eSubSetSourceType,
-- SourceId the book), what it allows and the buttons it shows. Columns from CLS_SubsetInfo's
-- properties. The integrator's subsets (eIntegratorSubset) name it by its Code. The book is
-- registered in CONF_BLOQ under its name, with this table.
CREATE TABLE eSubset (
    NUM_DOC INT IDENTITY(1,1) PRIMARY KEY,
    Code NVARCHAR(50),
    Title NVARCHAR(100),
    SourceType INT,
    SourceId INT,
    AllowEdit BIT,
    AllowNew BIT,
    DisplayEmailButton BIT,
    DisplayExcelButton BIT,
    DisplayPreviewButton BIT
)
GO
INSERT INTO CONF_BLOQ (Name, Description, Status, IsInternalBook, HeaderTableName)
VALUES ('eSubset', 'Subconjuntos', 0, 1, 'eSubset')
GO

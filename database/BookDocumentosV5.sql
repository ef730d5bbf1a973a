-- The eBook v5 documents (xBook's folio checks count the rows of a document). Columns from the given SQL.
CREATE TABLE BookDocumentosV5 (
    documento VARCHAR(50)
)
GO
